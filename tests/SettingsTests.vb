Imports System.Reflection
Imports Microsoft.Win32
Imports Msg = FreeScreenshotWin.My.Resources.MsgBoxRes

Public Class SettingsTests
    Implements IDisposable

    Private f As Settings
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    ''' <summary>A first start, with a base folder that exists.</summary>
    Public Sub New()
        IO.Directory.CreateDirectory(folder)
        f = UI.Start(True)
        f.DefaultFolderPath.Text = folder
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Finish(f)
    End Sub

    Private Function Stored(name As String) As Object
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\FreeScreenshot")
        Return If(key Is Nothing, Nothing, key.GetValue(name))
    End Function

    ''' <summary>Clicks the button and returns the text of the message box it shows, or Nothing.</summary>
    Private Function Click(button As Button) As String
        Return UI.Answer(Sub() button.PerformClick(), DialogResult.OK)
    End Function

    ''' <summary>Types keys into the focused control of the settings window.</summary>
    Private Sub Type(keys As String)
        UI.Press("windowfocus --sync " & f.Handle.ToString())
        UI.Press("key " & keys)
    End Sub

    Private Sub Wait()
        Dim limit As DateTime = DateTime.Now.AddMilliseconds(500)
        UI.Pump(Function() DateTime.Now > limit)
    End Sub

    Private Sub Record(radio As RadioButton, box As TextBox, keys As String, text As String)
        radio.PerformClick()
        Type(keys)
        UI.Pump(Function() box.Text = text)
    End Sub

    ''' <summary>Presses the keys in turn, waits for a capture and returns how many they made.</summary>
    Private Function Captures(ParamArray keys As String()) As Integer
        Dim before As Integer = Integer.Parse(f.SaveSeq.Text)
        UI.Capture(f, keys)
        Wait()
        Return Integer.Parse(f.SaveSeq.Text) - before
    End Function

    ' OK and Accept: each check fails in its turn, with its message, and nothing is saved.
    <Fact>
    Public Sub ChecksFailInOrder()
        Record(f.HK1Radio2, f.CustomHotKey1, "F9", "F9")
        Record(f.HK2Radio2, f.CustomHotKey2, "F9", "F9")
        Dim cases As (Action, String)() = {
            (Sub() f.DefaultFolderName.Text = "%Y", Msg.MsgBoxHotkeyDuplied & vbCrLf & Msg.MsgBoxHotkeyResetting),
            (Sub() f.DefaultFolderPath.Text = folder & "-gone", Msg.MsgBoxNotExistDefaultFolder),
            (Sub() f.DefaultFileAddString.Text = "a/b", Msg.MsgBoxNotInMarkFilename),
            (Sub() f.DefaultFolderName.Text = "a/b", Msg.MsgBoxNotInMarkFoldername),
            (Sub() f.DefaultFileAddString.Text = "", Msg.MsgBoxNotFilename),
            (Sub() f.DefaultFolderName.Text = "", Msg.MsgBoxNotFoldername),
            (Sub() f.DefaultFolderPath.Text = "", Msg.MsgBoxNotFolderPath)}
        For Each button As Button In {f.OkBtn, f.AcceptBtn}
            f.DefaultFolderPath.Text = folder
            f.DefaultFileAddString.Text = "####"
            For Each c In cases
                c.Item1()
                Assert.Equal(c.Item2, Click(button))
            Next
            Assert.True(f.Visible)
        Next
        Assert.Null(Stored("DefaultFolderPath"))
    End Sub

    ' Accept saves and stays open, disabled until the next edit; OK saves and hides; the keys work.
    <Fact>
    Public Sub AcceptAndOkSave()
        f.DefaultFolderName.Text = "a"
        Assert.Null(Click(f.AcceptBtn))
        Assert.Equal("a", Stored("DefaultFolderName"))
        Assert.True(f.Visible)
        Assert.False(f.AcceptBtn.Enabled)
        Assert.False(f.GroupBox1.Enabled)
        f.DefaultFolderName.Text = "b"
        Assert.True(f.AcceptBtn.Enabled)
        Assert.Null(Click(f.OkBtn))
        Assert.Equal("b", Stored("DefaultFolderName"))
        Assert.False(f.Visible)
        Assert.Equal(1, Captures("Print"))
    End Sub

    ' Cancel and the close box drop the edits and hide; after a change of keys the stored ones are back
    ' and work.
    <Fact>
    Public Sub CancelAndCloseDropEdits()
        f.DefaultFolderName.Text = "kept"
        f.OkBtn.PerformClick()
        f.OpenSetting.PerformClick()
        f.DefaultFolderName.Text = "edit"
        f.CancelBtn.PerformClick()
        Assert.Equal("kept", f.DefaultFolderName.Text)
        Assert.False(f.Visible)
        f.OpenSetting.PerformClick()
        f.DefaultFolderName.Text = "edit"
        f.Close()
        Assert.Equal("kept", f.DefaultFolderName.Text)
        Assert.False(f.Visible)
        Assert.False(f.IsDisposed)
        f.OpenSetting.PerformClick()
        f.HotkeyChgBtn.PerformClick()
        Record(f.HK1Radio2, f.CustomHotKey1, "F9", "F9")
        f.CancelBtn.PerformClick()
        Assert.True(f.HK1Radio1.Checked)
        Assert.Equal(1, Captures("F9", "Print"))
        f.OpenSetting.PerformClick()
        f.HotkeyChgBtn.PerformClick()
        f.Close()
        UI.FocusRoot()
        Assert.Equal(1, Captures("Print"))
    End Sub

    ' The folder picked in the dialog lands in the folder path.
    <Fact>
    Public Sub FolderButtonFillsPath()
        Dim other As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(other)
        UI.OnForm("DialogForm", Sub(d) UI.PickFolder(d, other), Sub() f.OpenFolderBrwDiagBtn.PerformClick())
        Assert.Equal(other, f.DefaultFolderPath.Text)
    End Sub

    ' A key released in a custom box is recorded with its one modifier; the default radio clears the
    ' box, an empty box reverts on leaving it, and after OK the new key captures and the old one not.
    <Fact>
    Public Sub HotkeyChange()
        f.OkBtn.PerformClick()
        f.OpenSetting.PerformClick()
        f.HotkeyChgBtn.PerformClick()
        Assert.True(f.GroupBox1.Enabled AndAlso f.GroupBox4.Enabled)
        Record(f.HK1Radio2, f.CustomHotKey1, "keydown alt key F9 keyup alt", "Alt + F9")
        Record(f.HK1Radio2, f.CustomHotKey1, "keydown ctrl key F9 keyup ctrl", "Control + F9")
        Record(f.HK1Radio2, f.CustomHotKey1, "keydown shift key F9 keyup shift", "Shift + F9")
        Record(f.HK1Radio2, f.CustomHotKey1, "F8", "F8")
        Type("shift")
        Wait()
        Assert.Equal("F8", f.CustomHotKey1.Text)
        Record(f.HK3Radio2, f.CustomHotKey3, "F7", "F7")
        f.HK3Radio1.PerformClick()
        Assert.Equal("", f.CustomHotKey3.Text)
        f.HK2Radio2.PerformClick()
        f.DefaultFolderName.Focus()
        UI.Pump(Function() f.HK2Radio1.Checked)
        Assert.False(f.CustomHotKey2.Enabled)
        f.OkBtn.PerformClick()
        Assert.Equal("F8", Stored("CustomHot1Str"))
        Assert.Equal(1, Captures("Print", "F8"))
    End Sub

    ' SaveSeq takes digits and Backspace only; automatic numbering turns its editing off and on.
    <Fact>
    Public Sub SaveSeqDigitsAndAutoNumber()
        f.SaveSeq.Focus()
        f.SaveSeq.SelectAll()
        Type("4 a 5 BackSpace minus 7")
        UI.Pump(Function() f.SaveSeq.Text = "47")
        f.AutoNumber.Checked = True
        Assert.False(f.SaveSeq.Enabled)
        f.AutoNumber.Checked = False
        Assert.True(f.SaveSeq.Enabled)
    End Sub

    Private Function OpenDialog(Of T As Form)(keys As String) As T
        UI.Press("key " & keys)
        UI.Pump(Function() Application.OpenForms.OfType(Of T).Any(Function(d) d.Visible))
        Return Application.OpenForms.OfType(Of T).First()
    End Function

    ' Hotkey 3: the folder name dialog, its checks, Cancel, and OK with the counter reset.
    <Fact>
    Public Sub FolderNameDialog()
        f.DefaultFolderName.Text = "before"
        f.SaveSeq.Text = "5"
        f.SeqResetDefaultCheck.Checked = False
        f.OkBtn.PerformClick()
        Dim d As ChgFolderName = OpenDialog(Of ChgFolderName)("ctrl+Print")
        Assert.Equal("before", d.DefaultFolderName.Text)
        Assert.False(d.SeqResetFlag.Checked)
        Assert.True(d.SeqResetFlag.Enabled)
        d.DefaultFolderName.Text = ""
        Assert.Equal(Msg.MsgBoxNotFoldername, Click(d.OkBtn))
        d.DefaultFolderName.Text = "a/b"
        Assert.Equal(Msg.MsgBoxNotInMarkFoldername, Click(d.OkBtn))
        d.CancelBtn.PerformClick()
        Assert.False(d.Visible)
        Assert.Equal("before", f.DefaultFolderName.Text)
        d = OpenDialog(Of ChgFolderName)("ctrl+Print")
        d.SeqResetFlag.Checked = True
        d.DefaultFolderName.Text = "after"
        d.OkBtn.PerformClick()
        Assert.Equal("after", Stored("DefaultFolderName"))
        Assert.Equal("1", Stored("LastSeq"))
        f.AutoNumber.Checked = True
        d = OpenDialog(Of ChgFolderName)("ctrl+Print")
        Assert.False(d.SeqResetFlag.Enabled)
        d.CancelBtn.PerformClick()
    End Sub

    ' Hotkey 4: the file name dialog, its checks, Cancel, and OK.
    <Fact>
    Public Sub FileNameDialog()
        f.OkBtn.PerformClick()
        Dim d As ChgFileName = OpenDialog(Of ChgFileName)("shift+Print")
        Assert.Equal("####", d.DefaultFileAddString.Text)
        d.DefaultFileAddString.Text = ""
        Assert.Equal(Msg.MsgBoxNotFilename, Click(d.OkBtn))
        d.DefaultFileAddString.Text = "a/b"
        Assert.Equal(Msg.MsgBoxNotInMarkFilename, Click(d.OkBtn))
        d.CancelBtn.PerformClick()
        Assert.Equal("####", f.DefaultFileAddString.Text)
        d = OpenDialog(Of ChgFileName)("shift+Print")
        d.DefaultFileAddString.Text = "x####"
        d.OkBtn.PerformClick()
        Assert.Equal("x####", Stored("DefaultFileAddString"))
    End Sub

    ' The tray: the menu and a double-click show the window; Exit frees the keys, saves and ends.
    <Fact>
    Public Sub TrayMenu()
        f.OkBtn.PerformClick()
        f.OpenSetting.PerformClick()
        Assert.True(f.Visible)
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        f.CancelBtn.PerformClick()
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(
            f.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        Assert.True(f.Visible)
        f.DefaultFolderName.Text = "unsaved"
        ' A tray icon left undisposed keeps the process from ending.
        Dim iconGone As Boolean = False
        AddHandler f.NotifyIcon1.Disposed, Sub() iconGone = True
        f.ExitMenu.PerformClick()
        UI.Pump(Function() f.IsDisposed)
        Assert.True(iconGone)
        Assert.Equal("unsaved", Stored("DefaultFolderName"))
        f = UI.Start()
        Assert.Equal(1, Captures("Print"))
    End Sub

End Class
