Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip

Public Class Form1

    Private wc As WebClient = Nothing
    ' temporary path where is package extracted
    Private ExtractedTmpPath As String = ""
    Private TargetPath As String = ""

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If CheckBox1.Checked Then
            If PathIsOK(TargetPath) Then
                System.Diagnostics.Process.Start(System.IO.Path.Combine(TargetPath, My.Settings.UpdateAppName))
            End If
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "To download latest version of MetaEditor please click on Next button. You must be connected to internet."
    End Sub

    ' nastaveno cestou Form designer -> Properites
    Private Sub WizardPage2_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage2.ShowFromNext
        Dim tmpFile As String = ""
        Dim FZ As FastZip = Nothing

        Wizard1.NextEnabled = False
        If My.Computer.Network.IsAvailable = False Then
            status.Text = "You are not connected to network."
            Exit Sub
        End If

        ' download update to temp file
        tmpFile = DownloadFile()

        Label5.Visible = True

        If tmpFile = "" Then
            finish_label.Text = "There was error during download update. Update terminated."
            Wizard1.NextTo(last)
            Wizard1.BackEnabled = False
            ProgressBar1.Value = 0
            Exit Sub
        End If

        ' path for extraction update
        ExtractedTmpPath = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())
        FZ = New FastZip

        ' some properties of extracting binary files
        With FZ
            .RestoreAttributesOnExtract = True
            .RestoreDateTimeOnExtract = True
            .CreateEmptyDirectories = True
            .ExtractZip(tmpFile, ExtractedTmpPath, Nothing)
        End With

        Label3.Text = "Looking for previous version of MetaEditor..."
        status.Text = ""

        ' default path is current application path
        TargetPath = My.Application.Info.DirectoryPath

        If PathIsOK(TargetPath) = False Then
            GlassButton1.Visible = True ' make visible change path button 
            Wizard1.NextEnabled = False
            Label3.Text = "MetaEditor cannot be found in current folder. Press Locate button to browse application folder manually."

        Else
            Label3.Text = "MetaEditor has been found in current folder. Press Next button to continue..."
            Wizard1.NextEnabled = True
        End If
    End Sub


    ' if current path contains the application
    Private Function PathIsOK(path As String) As Boolean
        Dim ret As Boolean = False
        Try
            ret = IO.File.Exists(System.IO.Path.Combine(path, My.Settings.UpdateAppName))
        Catch ex As Exception
            ' path is bad
        End Try
        Return ret
    End Function

    Private Function DownloadFile() As String
        Dim wfile As String = System.IO.Path.GetTempFileName() ' temporary file
        Dim contentLength As Long = 0
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim buffer_size As Integer = 100000000
        Dim source As Uri = Nothing
        Dim stream As System.IO.Stream = Nothing
        Dim n_zbyva As Integer
        Dim n_loaded As Integer
        Dim b As Integer
        Dim buffer As Byte()
        Dim myFile As System.IO.FileStream = Nothing

        Dim url As String = ""

        Try

            ' complete updating url -- selected by version of application
            url = String.Format(My.Settings.UpdateSource, My.Application.Info.Version.ToString)

            Dim req As System.Net.HttpWebRequest = CType(WebRequest.Create(url), System.Net.HttpWebRequest)
            response = CType(req.GetResponse(), Net.HttpWebResponse)

            contentLength = response.ContentLength
            With ProgressBar1
                .Minimum = 0
                .Maximum = CInt(If(contentLength > 0, contentLength, buffer_size + 1))
                .Value = 0
                .Step = 1
                .Visible = True
            End With

            ' returned the stream of requested file
            stream = response.GetResponseStream()
            ReDim buffer(buffer_size)
            n_zbyva = buffer.Length
            n_loaded = 0

            ' loop cycle that carry out file download 
            ' it is not possible in one step, because the Read method reads
            ' only the maximum amount of bytes passed
            While n_zbyva > 0
                b = stream.Read(buffer, n_loaded, n_zbyva)
                If b = 0 Then
                    Exit While
                End If
                n_loaded += b
                Label5.Text = String.Format("Received {0} kB of {1} kB ({2}%)", Math.Round(n_loaded / 1024, 0), Math.Round(contentLength / 1024, 0), Math.Round(((CLng(n_loaded) * 100) / contentLength), 0))
                My.Application.DoEvents()
                ' how many bytes has not yes been reading
                n_zbyva = n_zbyva - b
                ' while a cycle more than once, you need increment value progress bar
                ProgressBar1.Value = n_loaded
            End While


            ' save the downloaded file into a temporary file
            myFile = New System.IO.FileStream(wfile, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
            myFile.Write(buffer, 0, n_loaded)
            stream.Close()
            myFile.Close()
            response.Close()

        Catch ex As Exception
            If myFile IsNot Nothing Then myFile.Close()
            If stream IsNot Nothing Then stream.Close()
            If response IsNot Nothing Then response.Close()
            System.IO.File.Delete(wfile)
            wfile = ""
        End Try

        Return wfile
    End Function

    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        ' browsing for application path
        Dim fd As New OpenFileDialog
        With fd
            .Filter = My.Settings.UpdateAppFilter
            .InitialDirectory = TargetPath
            .Multiselect = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                TargetPath = System.IO.Path.GetDirectoryName(.FileName)
            Else
                Exit Sub
            End If
        End With
        Wizard1.NextEnabled = True
        Label3.Text = "MetaEditor has been found. Press Next button to perform update."
    End Sub

    ' a error message
    Dim chyby As String = "" ' k vypsani chybovych hlasek

    ' all files placed in registered point
    Private Sub WizardPage3_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage3.ShowFromNext
        ' fi ->  files at extractdirectory
        ' fo -> files at the target directory
        Dim nfiles As Integer = 0  ' how much file will process
        Dim fi As IO.FileInfo = Nothing
        Dim fo As IO.FileInfo = Nothing
        Dim soubor As String ' original file in ExtractedTmpPath
        Dim nsoubor As String = ""  ' file in TargetPath
        Dim newFilesText As String = ""
        Dim updateFailed As Boolean = False

        Try
            ' this nuber will be printed to progres bar
            nfiles = System.IO.Directory.GetFiles(ExtractedTmpPath, "*.*", IO.SearchOption.AllDirectories).Length

            With ProgressBar2
                .Minimum = 0
                .Maximum = nfiles ' how much process
                .Value = 0
            End With

            For Each soubor In System.IO.Directory.GetFiles(ExtractedTmpPath, "*.*", IO.SearchOption.AllDirectories)
                ProgressBar2.Value += 1
                nsoubor = soubor.Replace(System.IO.Path.Combine(ExtractedTmpPath, "MetaEditor") & System.IO.Path.DirectorySeparatorChar, "") ' only relative path
                Label8.Text = "Processing " & nsoubor & "..."
                My.Application.DoEvents()
                ' absulite path

                newFilesText = System.IO.Path.Combine(TargetPath, nsoubor)
                fi = New System.IO.FileInfo(soubor) ' original file
                fo = New System.IO.FileInfo(newFilesText) ' target file

                ' literally there is a comparison file time creation and modification files
                If fi.LastWriteTime > fo.LastWriteTime Then
                    ' adopt the original file to directory

                    Try

                        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(newFilesText)) Then
                            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(newFilesText))
                        End If

                        IO.File.Copy(soubor, newFilesText, True) ' only last copy
                    Catch ex As Exception
                        chyby &= String.Format("{0}: {1}", System.IO.Path.GetFileName(soubor), ex.Message) & vbNewLine
                    End Try

                End If
            Next

            CheckBox1.Checked = True

        Catch ex As Exception
            updateFailed = True
            chyby &= ex.Message & vbNewLine
        End Try

        ' delete old archive
        Try
            IO.Directory.Delete(ExtractedTmpPath, True)
        Catch ex As Exception

        End Try


        Label9.Text = If(updateFailed, "Update failed.", "Update done.")
        Label8.Text = ""
        If chyby <> "" Then LinkLabel1.Visible = True

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' messagebox for errors
        MsgBox(chyby, MsgBoxStyle.Information)
    End Sub
End Class
