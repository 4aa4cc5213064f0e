Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Drives the program as a user would: the settings form started as main starts it, keys pressed
''' with xdotool, message boxes answered with a button.
''' </summary>
Module UI

    ''' <summary>Shows a new settings form, as Application.Run does, and waits for its Load.</summary>
    Function Start(Optional freshRegistry As Boolean = False) As Settings
        If freshRegistry Then Registry.CurrentUser.DeleteSubKeyTree("Software\FreeScreenshot", False)
        Dim f As New Settings
        f.Show()
        Pump(Function() Settings.SettingsInstance Is f)
        Return f
    End Function

    ''' <summary>Opens the settings from the tray menu, frees the hotkeys with the change button, disposes the form.</summary>
    Sub Finish(f As Settings)
        f.OpenSetting.PerformClick()
        f.HotkeyChgBtn.PerformClick()
        ' Mono's finalizer would otherwise reach the X display after it is gone.
        f.NotifyIcon1.Dispose()
        f.Dispose()
    End Sub

    Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done() OrElse DateTime.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(done(), "timed out")
    End Sub

    Sub Press(keys As String)
        Process.Start("xdotool", "key " & keys).WaitForExit()
    End Sub

    ''' <summary>Runs the action, answers the message box that it shows, and returns the box's text.</summary>
    Function Answer(action As Action, result As DialogResult) As String
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms
                    If box.GetType().Name = "MessageBoxForm" Then
                        timer.Stop()
                        text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                        box.DialogResult = result
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return text
    End Function

End Module
