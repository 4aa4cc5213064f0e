''' <summary>
''' Expands patterns on a Settings form that is never shown: in file names the date and time codes
''' follow the clock, #### pads the counter to four digits (7 gives 0007, 10000 stays whole) and %H
''' stays literal; folder names turn %H into the host name, and DefaultAddFolderName puts the folder
''' name and a hyphen in front of the file name.
''' </summary>
Public Class PatternTests

    ' The file and folder patterns expand against the clock, the counter and the host name.
    <Fact>
    Public Sub PatternsExpand()
        Dim f As New Settings
        f.SaveSeq.Text = "7"
        f.DefaultFolderName.Text = "%Y%M%D"
        f.DefaultAddFolderName.Checked = False
        Dim now As DateTime = DateTime.Now
        Dim file As String = f.ReplaceFileName("%Y-%M-%D_%h%m%s_####_%H")
        Assert.Matches("^" & now.ToString("yyyy-MM-dd") & "_\d{6}_0007_%H$", file)
        Assert.Equal(now.ToString("yyyyMMdd") & "_" & Net.Dns.GetHostName, f.ReplaceFolderName("%Y%M%D_%H"))
        f.DefaultAddFolderName.Checked = True
        Assert.Equal(now.ToString("yyyyMMdd") & "-0007", f.ReplaceFileName("####"))
        f.SaveSeq.Text = "10000"
        Assert.Equal(now.ToString("yyyyMMdd") & "-10000", f.ReplaceFileName("####"))
        f.Dispose()
    End Sub

End Class
