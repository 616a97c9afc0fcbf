' A Windows Forms dialog that re-encodes a list of image files into an output folder using WPF
' bitmap decoders and encoders. SeznamSouboru, and optionally thumbnailmode, must be set before
' the form loads. Load then fills the format combo, defaults the output folder to the first file's
' directory and builds a tree with one node per file, keyed by its full path. SavePictures decodes
' each file, picks an encoder from the extension or the forced format, and writes the file to the
' path from GetNewFilename. AddResultNode then hangs a timestamped result under that file's node,
' while the checkbox and combo handlers keep the TIFF compression and rename controls in step.
Imports System.IO
Imports System.Text
Imports System.Windows.Media.Imaging

Public Class SavePicture

    ''' <summary>
    ''' Changes only when TextBox1 holds an existing directory or the folder dialog returns OK, so
    ''' it keeps the last valid folder while the user is typing.
    ''' </summary>
    Private mOutFolder As String = ""
    ''' <summary>
    ''' Set at the start of each SavePictures run and read later by GetNewFilename, so it must be
    ''' set before output names are built.
    ''' </summary>
    Private mForceFileType As FileType = FileType.NoChange
    ''' <summary>
    ''' Full source paths, which also serve as TreeNode names so that AddResultNode can find each
    ''' file's node.
    ''' </summary>
    Private mSeznamSouboru As ArrayList = New ArrayList
    ''' <summary>
    ''' SavePictures compares the combo text lowercased against these entries, so any new entry
    ''' needs a matching Case there.
    ''' </summary>
    Dim TypySouboru() As String = New String() {"JPEG", "TIFF", "PNG", "BMP", "GIF"}
    ''' <summary>
    ''' When True, only the thumbnail of each file's first frame is written, instead of every frame.
    ''' </summary>
    Dim mThumbnailMode As Boolean = False
    Dim TiffNaVystupu As Boolean = False


    ''' <summary>
    ''' Load reads element 0 of this list, so it must be assigned with at least one path before the
    ''' form is shown.
    ''' </summary>
    WriteOnly Property SeznamSouboru As ArrayList
        Set(value As ArrayList)
            mSeznamSouboru = value
        End Set
    End Property

    WriteOnly Property thumbnailmode As Boolean
        Set(value As Boolean)
            mThumbnailMode = value
        End Set

    End Property

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' The save button is enabled only while the text names an existing directory.
        GlassButton5.Enabled = System.IO.Directory.Exists(TextBox1.Text)
        If System.IO.Directory.Exists(TextBox1.Text) = True Then mOutFolder = TextBox1.Text

    End Sub

    Private Sub GlassButton1_Click(sender As Object, e As EventArgs) Handles GlassButton1.Click
        If System.IO.Directory.Exists(TextBox1.Text) = True Then fbd.SelectedPath = TextBox1.Text

        ' On Cancel the folder stays unchanged.
        If fbd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            TextBox1.Text = fbd.SelectedPath
            mOutFolder = fbd.SelectedPath
        Else
            Return
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' The format combo is active only while the output format is being forced.
        FlatComboBox1.Enabled = CheckBox1.Checked
        PovolitTIFFcompression()
    End Sub

    Private Sub SavePicture_Load(sender As Object, e As EventArgs) Handles Me.Load
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.AddRange(TypySouboru)

        ' Computed once at load, from the whole file list.
        TiffNaVystupu = funkce.isThereTIFF(mSeznamSouboru)
        PovolitTIFFcompression()


        ' The output folder defaults to the first file's directory; for example, C:\img\a.jpg
        ' gives C:\img.
        mOutFolder = System.IO.Path.GetDirectoryName(mSeznamSouboru(0))
        TextBox1.Text = mOutFolder
        BuildTree()

    End Sub

    Private Sub PovolitTIFFcompression()

        ' Shows the compression options only when TIFF will be written: either the format is kept
        ' and the list has TIFF input, or the forced format is "tiff". With CheckBox1 unchecked
        ' and no TIFF input, the options are hidden.
        TiffCompression1.Visible = (TiffNaVystupu And CheckBox1.Checked = False) Or (FlatComboBox1.Text.ToString.Trim.ToLower.Equals("tiff") And CheckBox1.Checked = True)

    End Sub

    Private Sub GlassButton5_Click(sender As Object, e As EventArgs) Handles GlassButton5.Click

        SavePictures()

    End Sub
    Private Sub BuildTree()

        Dim tn As TreeNode = Nothing

        For Each soubor As String In mSeznamSouboru
            ' Image index 0 marks a source file; result children use 1 for OK and 2 for an error.
            tn = New TreeNode(Path.GetFileName(soubor), 0, 0)
            tn.Name = soubor
            tn.ToolTipText = soubor
            tree.Nodes.Add(tn)
            tn = Nothing
        Next soubor
    End Sub

    Private Sub SavePictures()

        Dim frame As BitmapFrame = Nothing
        Dim decoder As BitmapDecoder = Nothing
        Dim encoder As BitmapEncoder = Nothing

        Dim litera As String = ""

        If Me.mSeznamSouboru.Count < 1 Then Return

        Try
            If CheckBox1.Checked Then

                Select Case FlatComboBox1.Text.ToString.Trim.ToLower
                    Case "jpeg"
                        mForceFileType = FileType.JPEG
                    Case "tiff"
                        mForceFileType = FileType.TIFF
                    Case "png"
                        mForceFileType = FileType.PNG
                    Case "bmp"
                        mForceFileType = FileType.BMP
                    Case "gif"
                        mForceFileType = FileType.GIF
                End Select
            Else
                mForceFileType = FileType.NoChange
            End If

            With Me.progress
                .Minimum = 0
                ' One step per file, so the bar reaches Maximum after every file has been
                ' processed.
                .Maximum = mSeznamSouboru.Count
                .Step = 1
                .Value = 0
            End With


            For Each Soubor__1 As String In mSeznamSouboru


                Dim filestreami As FileStream = Nothing
                Dim filegeststream As FileStream = Nothing
                Try
                    StatusStrip1.Text = Soubor__1 & "..."
                    ' DoEvents lets the status text and progress bar repaint during this otherwise
                    ' blocking loop.
                    My.Application.DoEvents()

                    filestreami = New FileStream(Soubor__1, FileMode.Open, FileAccess.Read)

                    ' The extension chooses the decoder and a default encoder that keeps the
                    ' source format.
                    Select Case Path.GetExtension(Soubor__1).ToLower
                        Case ".jpg", ".jpeg"
                            ' With BitmapCacheOption.None the pixels are read from the stream on
                            ' demand, which is why filestreami stays open until after
                            ' encoder.Save.
                            decoder = New JpegBitmapDecoder(filestreami, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                            encoder = New JpegBitmapEncoder()
                        Case ".tiff", ".tif"
                            decoder = New TiffBitmapDecoder(filestreami, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                            Dim ff As New TiffBitmapEncoder
                            ' The TIFF encoder takes its compression from the TiffCompression1
                            ' control.
                            ff.Compression = TiffCompression1.TIFFcompression
                            encoder = ff
                    End Select

                    ' A forced format replaces only the encoder; the decoder chosen from the
                    ' extension stays in use.
                    If mForceFileType <> FileType.NoChange Then
                        encoder = Nothing
                        Select Case mForceFileType
                            Case FileType.JPEG
                                encoder = New JpegBitmapEncoder()
                            Case FileType.TIFF
                                Dim ff As New TiffBitmapEncoder
                                ff.Compression = TiffCompression1.TIFFcompression
                                encoder = ff
                            Case FileType.PNG
                                encoder = New PngBitmapEncoder()
                            Case FileType.BMP
                                encoder = New BmpBitmapEncoder()
                            Case FileType.GIF
                                encoder = New GifBitmapEncoder()
                        End Select
                    End If

                    If mThumbnailMode Then
                        frame = decoder.Frames(0)
                        ' PNG frames are created without the source ColorContexts, while the other
                        ' formats pass them through.
                        If mForceFileType = FileType.PNG Then
                            encoder.Frames.Add(BitmapFrame.Create(frame.Thumbnail))
                        Else
                            encoder.Frames.Add(BitmapFrame.Create(frame.Thumbnail, Nothing, Nothing, frame.ColorContexts))
                        End If
                    Else
                        For Each frame In decoder.Frames
                            If mForceFileType = FileType.PNG Then
                                encoder.Frames.Add(BitmapFrame.Create(frame))
                            Else
                                encoder.Frames.Add(BitmapFrame.Create(frame, Nothing, Nothing, frame.ColorContexts))
                            End If
                        Next frame
                    End If

                    litera = GetNewFilename(Soubor__1)
                    ' FileMode.Create overwrites any existing file with the same output name.
                    filegeststream = New FileStream(litera, FileMode.Create, FileAccess.ReadWrite)
                    encoder.Save(filegeststream)
                    filegeststream.Close()
                    progress.Value += 1
                    filestreami.Close()

                    ' An empty message marks success for AddResultNode.
                    AddResultNode(Soubor__1, "")


                Catch ex As Exception
                    ' A failure is recorded on this file's node, and the loop goes on to the next
                    ' file.
                    AddResultNode(Soubor__1, ex.Message)
                Finally
                    ' Closing here covers the failure paths; closing a FileStream that is already
                    ' closed has no effect.
                    If filegeststream IsNot Nothing Then filegeststream.Close()
                    If filestreami IsNot Nothing Then filestreami.Close()
                End Try

                tree.ExpandAll()

            Next Soubor__1

        Catch ex As Exception
        End Try

        ' The bar is reset once the batch ends.
        Me.progress.Value = 0

    End Sub

    ''' <summary>
    ''' Builds a child node from the current date and time, message 64, and either "OK" (image 1) or
    ''' message 31 plus the error text (image 2).
    ''' </summary>
    Private Sub AddResultNode(ByVal fn As String, ByVal ErrorOccured As String)

        Dim tnp As TreeNode = Nothing   'parent treenode
        Dim tnc As TreeNode = Nothing   'child

        Dim VysledekOperace As String = "OK"

        Try

            If ErrorOccured = "" Then
                tnc = New TreeNode(Now.ToShortDateString + " " + Now.ToShortTimeString + ", " + funkce.MDXML.Get_MessagesByID(64, "") + " - OK", 1, 1)
            Else
                tnc = New TreeNode(Now.ToShortDateString + " " + Now.ToShortTimeString + ", " + funkce.MDXML.Get_MessagesByID(64, "") + " - " + funkce.MDXML.Get_MessagesByID(31, "") + ", " + ErrorOccured, 2, 2)
            End If
            ' Searches the whole tree by node Name, which holds the full path; if no node matches,
            ' the result is not shown.
            If tree.Nodes.Find(fn, True).Length > 0 Then
                tnp = tree.Nodes.Find(fn, True)(0) 'parent node

                tnp.Nodes.Add(tnc)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the source file name, or uses the rename pattern when renaming is checked and the
    ''' pattern is non-empty. It joins that name to mOutFolder, then swaps the extension when a
    ''' format is forced. For example, C:\in\a.tif with output D:\out and forced PNG gives
    ''' D:\out\a.png.
    ''' </summary>
    Private Function GetNewFilename(ByVal f As String) As String
        GetNewFilename = ""

        Dim renamepattern As RenamePatternClass = Nothing

        Try
            renamepattern = New RenamePatternClass(funkce.MDXML)


            f = Path.GetFileName(f)

            If (CheckBox2.Checked = True) And (Not TextBox2.Text = "") Then
                f = renamepattern.GetRenamedFilename(TextBox2.Text, "")
            End If

            GetNewFilename = Path.Combine(mOutFolder, f)


            If mForceFileType <> FileType.NoChange Then

                Select Case mForceFileType
                    Case FileType.JPEG
                        GetNewFilename = Path.ChangeExtension(GetNewFilename, ".jpg")
                    Case FileType.TIFF
                        GetNewFilename = Path.ChangeExtension(GetNewFilename, ".tiff")
                    Case FileType.PNG
                        GetNewFilename = Path.ChangeExtension(GetNewFilename, ".png")
                    Case FileType.BMP
                        GetNewFilename = Path.ChangeExtension(GetNewFilename, ".bmp")
                    Case FileType.GIF
                        GetNewFilename = Path.ChangeExtension(GetNewFilename, ".gif")
                End Select
            End If
        Catch ex As Exception
            ' Rethrowing lets SavePictures record the error on the file's node.
            Throw
        End Try


    End Function

    ''' <summary>
    ''' NoChange means the output format follows the source extension.
    ''' </summary>
    Enum FileType
        NoChange = 0
        JPEG = 1
        TIFF = 2
        PNG = 3
        BMP = 4
        GIF = 5
    End Enum

    Private Sub FlatComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        PovolitTIFFcompression()
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' The rename controls are visible only while renaming is enabled.
        LinkLabel1.Visible = CheckBox2.Checked
        TextBox2.Visible = CheckBox2.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frm As FileRenameForm = New FileRenameForm()
        frm.Maska = TextBox2.Text
        ' Any dialog result other than Cancel accepts the edited mask.
        If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
            TextBox2.Text = frm.Maska
        End If
    End Sub
End Class
