Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Drives the program as a user would: the settings form started as main starts it, keys pressed
''' with xdotool, message boxes and the folder dialog answered with their buttons.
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
        FocusRoot()
    End Sub

    ''' <summary>
    ''' The X focus of a window goes nowhere when it closes or hides (no window manager here), and
    ''' every key with it, so the root window takes it back.
    ''' </summary>
    Sub FocusRoot()
        Press("search --maxdepth 0 --name """" windowfocus")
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
        Process.Start("xdotool", keys).WaitForExit()
    End Sub

    ''' <summary>Presses the keys in turn and waits until a capture has moved the form's counter.</summary>
    Sub Capture(f As Settings, ParamArray keys As String())
        Dim before As String = f.SaveSeq.Text
        For Each k As String In keys
            Press("key " & k)
        Next
        Pump(Function() f.SaveSeq.Text <> before)
    End Sub

    ''' <summary>
    ''' Runs the action; when a form whose type has the given name opens meanwhile, hands it to the
    ''' handler once.
    ''' </summary>
    Sub OnForm(typeName As String, handler As Action(Of Form), action As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each shown As Form In Application.OpenForms
                    If shown.GetType().Name = typeName AndAlso shown.Visible Then
                        timer.Stop()
                        handler(shown)
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
    End Sub

    ''' <summary>Runs the action, answers the message box that it shows, and returns the box's text.</summary>
    Function Answer(action As Action, result As DialogResult, Optional whileShown As Action = Nothing) As String
        Dim text As String = Nothing
        OnForm("MessageBoxForm",
            Sub(box)
                text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                If whileShown IsNot Nothing Then whileShown()
                box.DialogResult = result
            End Sub, action)
        Return text
    End Function

    ''' <summary>Opens the folder dialog's tree down to the folder, selects it and presses OK.</summary>
    Sub PickFolder(dialog As Form, folder As String)
        Dim tree As TreeView = Find(Of TreeView)(dialog).First()
        Dim node As TreeNode = tree.Nodes(0)
        Dim realPath As Func(Of TreeNode, String) =
            Function(n) n.GetType().GetProperty("RealPath", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(n)
        Do Until realPath(node) = folder
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode).First(
                Function(n) realPath(n) = folder OrElse folder.StartsWith(realPath(n).TrimEnd("/"c) & "/"))
        Loop
        tree.SelectedNode = node
        Find(Of Button)(dialog).First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Function Find(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Return parent.Controls.OfType(Of T)().Concat(parent.Controls.Cast(Of Control).SelectMany(Function(c) Find(Of T)(c)))
    End Function

End Module
