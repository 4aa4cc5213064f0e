Imports Microsoft.Win32

''' <summary>
''' Follows a first start, with the registry key deleted, and a later one. The first shows the
''' defaults (PNG, counter 1, the Pictures folder, created beforehand so the path comparison holds,
''' and the %Y%M%D and #### patterns) with every group box enabled. Closed, the form lives on: Print
''' captures, and a close without OK keeps the path. OK stores LastSeq 5, and UI.Finish releases the
''' form before a second one starts. That form reads back 5, opens with GroupBox1 disabled, and one
''' Print moves its counter to 6.
''' </summary>
Public Class StartTests

    ' First start: defaults and change mode; closed, its hotkeys work and the defaults stay; after OK a
    ' later start reads the settings back and its hotkey reaches the form.
    <Fact>
    Public Sub FirstAndLaterStart()
        Dim pictures As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        IO.Directory.CreateDirectory(pictures)
        Dim f As Settings = UI.Start(True)
        Assert.Equal("PNG", f.DefaultImageType.Text)
        Assert.Equal("1", f.SaveSeq.Text)
        Assert.Equal(pictures, f.DefaultFolderPath.Text)
        Assert.Equal("%Y%M%D", f.DefaultFolderName.Text)
        Assert.Equal("####", f.DefaultFileAddString.Text)
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        Assert.True(f.GroupBox1.Enabled AndAlso f.GroupBox2.Enabled AndAlso f.GroupBox3.Enabled AndAlso f.GroupBox4.Enabled)
        Assert.True(f.NotifyIcon1.Visible)
        f.Close()
        UI.Capture(f, "Print")
        f.OpenSetting.PerformClick()
        f.Close()
        Assert.Equal(pictures, f.DefaultFolderPath.Text)
        f.OpenSetting.PerformClick()
        f.SaveSeq.Text = "5"
        f.OkBtn.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal("5", Registry.CurrentUser.OpenSubKey("Software\FreeScreenshot").GetValue("LastSeq"))
        UI.Finish(f)

        Dim g As Settings = UI.Start()
        Assert.Equal("5", g.SaveSeq.Text)
        Assert.False(g.GroupBox1.Enabled)
        UI.Capture(g, "Print")
        Assert.Equal("6", g.SaveSeq.Text)
        UI.Finish(g)
    End Sub

End Class
