Imports System.Drawing.Imaging
Imports Microsoft.Win32

Public Class CaptureTests
    Implements IDisposable

    Private f As Settings
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    ''' <summary>Settings as a user leaves them with OK: the base folder, the patterns, no folder prefix.</summary>
    Private Sub Setup(folderName As String, seq As String)
        IO.Directory.CreateDirectory(folder)
        f = UI.Start(True)
        f.DefaultFolderPath.Text = folder
        f.DefaultFolderName.Text = folderName
        f.DefaultFileAddString.Text = "shot####"
        f.DefaultAddFolderName.Checked = False
        f.SaveSeq.Text = seq
        f.OkBtn.PerformClick()
    End Sub

    Private Function Shot(subfolder As String, number As String, ext As String) As String
        Return IO.Path.Combine(folder, subfolder, "shot" & number & ext)
    End Function

    Private Function StoredSeq() As String
        Return Registry.CurrentUser.OpenSubKey("Software\FreeScreenshot").GetValue("LastSeq")
    End Function

    ' Hotkey 1 saves the whole screen under folder / folder pattern / file pattern, in each format.
    <Fact>
    Public Sub FullScreenSavesEachFormat()
        Setup("%Y%M%D", "1")
        Dim day As String = DateTime.Now.ToString("yyyyMMdd")
        Dim formats = {("PNG", ".png", ImageFormat.Png), ("BMP", ".bmp", ImageFormat.Bmp), ("JPEG", ".jpg", ImageFormat.Jpeg)}
        For i As Integer = 0 To 2
            f.DefaultImageType.Text = formats(i).Item1
            UI.Capture(f, "Print")
            Using img As Image = Image.FromFile(Shot(day, (i + 1).ToString("0000"), formats(i).Item2))
                Assert.Equal(formats(i).Item3.Guid, img.RawFormat.Guid)
                Assert.Equal(Screen.PrimaryScreen.Bounds.Size, img.Size)
            End Using
        Next
        Assert.Equal("4", f.SaveSeq.Text)
        Assert.Equal("4", StoredSeq())
        ' An emptied counter counts as 0.
        f.SaveSeq.Text = ""
        f.OkBtn.PerformClick()
        UI.Capture(f, "Print")
        Assert.True(IO.File.Exists(Shot(day, "0000", ".jpg")))
        Assert.Equal("1", f.SaveSeq.Text)
    End Sub

    ' An existing file: the question (Yes overwrites, No keeps it), or a silent overwrite; the
    ' counter wraps after 9999 and is stored either way; the tray icon shows the capture icon meanwhile.
    <Fact>
    Public Sub ExistingFileAsksOrOverwrites()
        Setup("s", "9999")
        Dim first As String = Shot("s", "9999", ".png")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(first))
        IO.File.WriteAllText(first, "old")
        Dim iconColor As Color
        Dim text As String = UI.Answer(Sub() UI.Capture(f, "Print"), DialogResult.Yes,
                                       Sub() iconColor = f.NotifyIcon1.Icon.ToBitmap().GetPixel(8, 8))
        Assert.Equal(FreeScreenshotWin.My.Resources.MsgBoxRes.MsgBoxOverwrite1 & vbCrLf & FreeScreenshotWin.My.Resources.MsgBoxRes.MsgBoxOverwrite2, text)
        Assert.Equal(FreeScreenshotWin.My.Resources.FreePrtScShot.ToBitmap().GetPixel(8, 8), iconColor)
        Assert.Equal(FreeScreenshotWin.My.Resources.FreePrtSc.ToBitmap().GetPixel(8, 8), f.NotifyIcon1.Icon.ToBitmap().GetPixel(8, 8))
        Using img As Image = Image.FromFile(first)
            Assert.Equal(ImageFormat.Png.Guid, img.RawFormat.Guid)
        End Using
        Assert.Equal("1", f.SaveSeq.Text)
        Assert.Equal("1", StoredSeq())

        Dim second As String = Shot("s", "0001", ".png")
        IO.File.WriteAllText(second, "old")
        Assert.NotNull(UI.Answer(Sub() UI.Capture(f, "Print"), DialogResult.No))
        Assert.Equal("old", IO.File.ReadAllText(second))
        Assert.Equal("2", StoredSeq())

        f.OverwriteFlag.Checked = False
        Dim third As String = Shot("s", "0002", ".png")
        IO.File.WriteAllText(third, "old")
        Assert.Null(UI.Answer(Sub() UI.Capture(f, "Print"), DialogResult.No))
        Assert.NotEqual("old", IO.File.ReadAllText(third))
        Assert.Equal("3", StoredSeq())
    End Sub

    ' Automatic numbering starts again at 1 in a folder that the capture creates, and only there.
    <Fact>
    Public Sub AutoNumberRestartsInNewFolder()
        Setup("auto", "5")
        f.AutoNumber.Checked = True
        UI.Capture(f, "Print")
        UI.Capture(f, "Print")
        Assert.True(IO.File.Exists(Shot("auto", "0001", ".png")))
        Assert.True(IO.File.Exists(Shot("auto", "0002", ".png")))
        Assert.Equal("3", f.SaveSeq.Text)
    End Sub

    ' The clipboard gets the capture, and the cursor is drawn where the pointer is.
    <Fact>
    Public Sub ClipboardAndCursor()
        Setup("c", "1")
        UI.Press("mousemove 300 300")
        Clipboard.Clear()
        UI.Capture(f, "Print")
        Assert.False(Clipboard.ContainsImage())
        f.CBCopyCheck.Checked = True
        f.CBIncCursor.Checked = True
        UI.Capture(f, "Print")
        ' Mono's clipboard hands no image back in-process; asking for it must still not fail.
        Assert.True(Clipboard.ContainsImage())
        Clipboard.GetImage()
        Using plain As New Bitmap(Shot("c", "0001", ".png")), withCursor As New Bitmap(Shot("c", "0002", ".png"))
            Assert.True(Differs(plain, withCursor, New Rectangle(300, 300, 16, 16)))
            Assert.False(Differs(plain, withCursor, New Rectangle(100, 100, 16, 16)))
        End Using
    End Sub

    Private Function Differs(a As Bitmap, b As Bitmap, area As Rectangle) As Boolean
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then Return True
            Next
        Next
        Return False
    End Function

    ' Hotkey 2 saves exactly the rectangle of the focused window, with the cursor at its place in it.
    <Fact>
    Public Sub ActiveWindowCapturesFocusedWindow()
        Setup("w", "1")
        f.CBIncCursor.Checked = True
        Using target As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                       .Location = New Point(100, 120), .Size = New Size(300, 200), .BackColor = Color.Magenta}
            target.Show()
            UI.Pump(Function() Settings.CaptureScreen().GetPixel(105, 125).ToArgb() = Color.Magenta.ToArgb())
            UI.Press("mousemove 250 220")
            UI.Press("windowfocus --sync " & target.Handle.ToString())
            UI.Capture(f, "alt+Print")
        End Using
        Using img As New Bitmap(Shot("w", "0001", ".png"))
            Assert.Equal(New Size(300, 200), img.Size)
            Assert.Equal(Color.Magenta.ToArgb(), img.GetPixel(5, 5).ToArgb())
            Assert.Equal(Color.Magenta.ToArgb(), img.GetPixel(294, 194).ToArgb())
            Assert.NotEqual(Color.Magenta.ToArgb(), img.GetPixel(152, 104).ToArgb())
        End Using
    End Sub

    ' The balloon with the saved path when it is on; no balloon when it is off.
    <Fact>
    Public Sub BalloonWhenOn()
        Setup("n", "1")
        f.DefaultNotifFlag.Checked = False
        UI.Capture(f, "Print")
        Assert.Equal(ToolTipIcon.None, f.NotifyIcon1.BalloonTipIcon)
        f.DefaultNotifFlag.Checked = True
        UI.Capture(f, "Print")
        Assert.Equal(ToolTipIcon.Info, f.NotifyIcon1.BalloonTipIcon)
    End Sub

    ' A base folder that is gone: the message, then the folder dialog, and the capture lands in the
    ' folder picked there.
    <Fact>
    Public Sub MissingFolderAsksForOne()
        Setup("m", "1")
        IO.Directory.Delete(folder)
        Dim other As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(other)
        Dim text As String = UI.Answer(
            Sub() UI.OnForm("DialogForm", Sub(d) UI.PickFolder(d, other), Sub() UI.Capture(f, "Print")), DialogResult.OK)
        Assert.Equal(FreeScreenshotWin.My.Resources.MsgBoxRes.MsgBoxNotFolderPath, text)
        Assert.Equal(other, f.DefaultFolderPath.Text)
        Assert.True(IO.File.Exists(IO.Path.Combine(other, "m", "shot0001.png")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.Finish(f)
    End Sub

End Class
