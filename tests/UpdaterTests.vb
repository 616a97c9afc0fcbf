Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>The updater's wizard (003 Form1) against a local update server.</summary>
Public Class UpdaterTests

    ''' <summary>
    ''' Appends the pattern "update_{0}.zip" to the server address and stores it as the updater's
    ''' UpdateSource setting. The {0} is left unfilled here.
    ''' </summary>
    Private Shared Sub SetSource(url As String)
        MEupdater.My.Settings.Item("UpdateSource") = url & "update_{0}.zip"
    End Sub

    ''' <summary>
    ''' Looks up a private instance field by name through reflection, so a test can set state the
    ''' form's own buttons would set. GetField returns Nothing if no field has that name, and the
    ''' SetValue call that follows would then fail.
    ''' </summary>
    Private Shared Function Field(form As Object, name As String) As FieldInfo
        Return form.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>A zip whose top folder is the one Form1 strips, with a newer and an older file.</summary>
    Private Shared Function MakeZip(newer As Date, older As Date) As Byte()
        ' Every entry sits under a MetaEditor folder, so the paths after that folder match the
        ' test's application folder.
        Using ms As New MemoryStream, zip As New ZipOutputStream(ms)
            For Each item In {("MetaEditor/MetaEditor.exe", newer, "new exe"), ("MetaEditor/doc/readme.txt", older, "old readme")}
                Dim data = Text.Encoding.ASCII.GetBytes(item.Item3)
                ' Each entry's DateTime is the timestamp that gets compared with the installed
                ' file's last write time. Size is set from the encoded bytes before they are
                ' written.
                zip.PutNextEntry(New ZipEntry(item.Item1) With {.DateTime = item.Item2, .Size = data.Length})
                zip.Write(data, 0, data.Length)
            Next
            ' Finish writes the archive's closing directory while the memory stream is still open.
            ' Without it, ToArray would return an incomplete archive.
            zip.Finish()
            Return ms.ToArray
        End Using
    End Function

    <Theory, InlineData(False), InlineData(True)>
    Public Sub UpdateCopiesNewerFileAndKeepsOlder(chunked As Boolean)
        ' Builds a fresh folder shaped like an installed application: the exe was last written 10
        ' days ago and doc\readme.txt 1 day ago.
        Dim app = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(Path.Combine(app, "doc"))
        File.WriteAllText(Path.Combine(app, "MetaEditor.exe"), "old exe")
        File.WriteAllText(Path.Combine(app, "doc", "readme.txt"), "current readme")
        Dim now = Date.Now
        File.SetLastWriteTime(Path.Combine(app, "MetaEditor.exe"), now.AddDays(-10))
        File.SetLastWriteTime(Path.Combine(app, "doc", "readme.txt"), now.AddDays(-1))

        ' Worked case: the zipped exe is dated 2 days ago, which is newer than the installed one
        ' from 10 days ago, so it must be replaced. The zipped readme is dated 5 days ago, which
        ' is older than the installed one from 1 day ago, so it must be kept. The theory runs
        ' twice, with the server's Chunked switch off and on.
        Using server As New LocalServer(MakeZip(now.AddDays(-2), now.AddDays(-5))) With {.Chunked = chunked}
            SetSource(server.Url)
            Using frm As New MEupdater.Form1
                frm.Show()
                frm.Wizard1.Next()  ' download and unpack
                ' The download step must hit the server exactly once.
                Assert.Single(server.Requests)
                ' the user locates the application folder (Locate button)
                Field(frm, "TargetPath").SetValue(frm, app)
                frm.Wizard1.Next()  ' copy
                Assert.Equal("Update done.", frm.Label9.Text)
            End Using
        End Using
        Assert.Equal("new exe", File.ReadAllText(Path.Combine(app, "MetaEditor.exe")))
        Assert.Equal("current readme", File.ReadAllText(Path.Combine(app, "doc", "readme.txt")))
    End Sub

    <Fact>
    Public Sub FailedDownloadIsReportedOnLastPage()
        ' The server is given no archive, so the first Next has to end on the last page with a
        ' download error message.
        Using server As New LocalServer(Nothing)
            SetSource(server.Url)
            Using frm As New MEupdater.Form1
                frm.Show()
                frm.Wizard1.Next()
                Assert.Same(frm.last, frm.Wizard1.Page)
                Assert.Contains("error during download", frm.finish_label.Text)
            End Using
        End Using
    End Sub
End Class
