' Lists the JPEG files of one chosen folder in a grid, lets the user set a title, description,
' tags and visibility flags for each file, and uploads the selected files to Flickr through the
' FlickrNet library. Choosing a folder builds the shared table dt, and the other handlers read and
' edit it; most of them exit at once while it is Nothing. Title, description or tags can be filled
' in for all rows, either from typed text or from one metadata tag read from each file. GPS
' coordinates are read into a hidden "lat|lon" column so the upload can geotag each photo. The
' last folder, the chosen metadata tag and the typed text are restored from My.Settings on load
' and saved back on close.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.IO
Imports System.ComponentModel

Public Class flickr_upload
    ''' <summary>
    ''' Created anew by FlickrAuthorization at the start of every upload run, and its progress
    ''' events drive the progress bar.
    ''' </summary>
    Private flickr As FlickrNet.Flickr = Nothing
    Private flickr_auth As FlickrNet.Auth = Nothing
    ''' <summary>
    ''' Rows store only file names, so every file path is rebuilt by combining the name with this
    ''' folder.
    ''' </summary>
    Private SelectedFolder As String = ""
    ''' <summary>
    ''' One row per JPEG, bound to dgv; stays Nothing until a folder has been chosen.
    ''' </summary>
    Private dt As flickr.flickrDataTable = Nothing
    Private SmallPreviewCtrl As SmallPreview = Nothing
    ''' <summary>
    ''' Kept in a field so that mouse-leave can dispose the image shown in the hover preview.
    ''' </summary>
    Private PreviewImg As Image = Nothing
    Private ShowPreview As Boolean = False

    ''' <summary>
    ''' Uloží data do registry, uvolní soubor pro editaci v MD. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub flickr_upload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ID As Object = Nothing

        Try
            With My.Settings
                .Flickr_recent_folder = SelectedFolder
                ' SelectedValue comes from the ID column of the metadata table and is stored as an
                ' integer, so Load can select the same tag again.
                ID = FlatComboBox1.SelectedValue
                .Flickr_recent_selected_tag_value = CInt(ID)
                .Flickr_recent_manual_value = TextBox1.Text

                ' Exceptions in this block are swallowed, so a settings failure never stops the
                ' form from closing.
                .Save()
            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub flickr_upload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MetadataDT As MDXMLclass.metadata_printableDataTable

        Try

            ' ValueMember and DisplayMember are set before DataSource, so the list shows
            ' TagFullName and returns ID as soon as it is bound.
            MetadataDT = funkce.MDXML.Get_Metadata_Printable_Datatable
            With FlatComboBox1
                .ValueMember = "ID"
                .DisplayMember = "TagFullName"
                .DataSource = MetadataDT
            End With
            ' A stored value of -1 means no tag was remembered, and then the first entry is
            ' selected.
            If My.Settings.Flickr_recent_selected_tag_value <> -1 Then
                FlatComboBox1.SelectedValue = My.Settings.Flickr_recent_selected_tag_value
            Else
                FlatComboBox1.SelectedIndex = 0
            End If
            TextBox1.Text = My.Settings.Flickr_recent_manual_value

            'default Image generator, nastaví velikost a pozice:
            SmallPreviewCtrl = New SmallPreview
            ' The preview control is added once and reused by the hover handlers, which look it up
            ' by the name "SmallPreview".
            Me.Controls.Add(SmallPreviewCtrl)

            'sync menu value
            ShowPreview = ToolStripButton3.Checked

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Check if already authorized or if have to get AuthURL by using Frob
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FlickrAuthorization()
        Dim Frob As String = ""
        Dim URL As String = ""
        Dim authUrl As String = ""
        Dim FrmDIalog As flickr_dialog = Nothing

        Try
            ' This runs the frob-based desktop flow: get a frob, build a write-level authorization
            ' URL, let the user approve it in flickr_dialog, then trade the same frob for a token.
            ' Leaving the dialog without OK returns with a client that is not authenticated, and
            ' the caller checks for that through IsAuthenticated.
            flickr = New FlickrNet.Flickr("YOUR_FLICKR_API_KEY", "YOUR_FLICKR_SHARED_SECRET")
            AddHandler flickr.OnUploadProgress, AddressOf OnUploadProgress

            Frob = flickr.AuthGetFrob
            authUrl = flickr.AuthCalcUrl(Frob, FlickrNet.AuthLevel.Write)

            FrmDIalog = New flickr_dialog
            With FrmDIalog
                .WebURL = authUrl
                .ShowDialog(Me)

                If .DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub

            End With

            ' The frob is traded for a token only after the user has approved it in the dialog,
            ' and the token is attached to the client for the later calls.
            flickr_auth = flickr.AuthGetToken(Frob)
            flickr.AuthToken = flickr_auth.Token

        Catch ex As Exception
            status.Text = ex.Message
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim objDirDialog As FolderBrowserDialog = Nothing
        Dim dtr As flickr.flickrRow = Nothing
        Dim fInfo As FileInfo = Nothing
        Dim MStream As MemoryStream = Nothing

        Try
            objDirDialog = New FolderBrowserDialog

            ' The folder browser starts at the last used folder if it still exists, otherwise at
            ' My Pictures.
            If Directory.Exists(My.Settings.Flickr_recent_folder) Then
                objDirDialog.SelectedPath = My.Settings.Flickr_recent_folder
            Else
                objDirDialog.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            End If

            If objDirDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            SelectedFolder = objDirDialog.SelectedPath

            ' A new table replaces the old one, so every edit made to the previous folder's rows
            ' is discarded.
            dt = New flickr.flickrDataTable
            Cursor.Current = Cursors.WaitCursor

            'empty preview:
            MStream = New MemoryStream
            ' The blank icon is encoded once as PNG, and its buffer becomes the first GPS and
            ' upload status image of every row.
            My.Resources.bila16.Save(MStream, Imaging.ImageFormat.Png)

            ' The pattern matches both .jpg and .jpeg, and only at the folder's top level.
            For Each s As String In Directory.GetFiles(SelectedFolder, "*.jp*g", SearchOption.TopDirectoryOnly)
                dtr = CType(dt.NewRow, flickr.flickrRow)
                fInfo = New FileInfo(s)
                With dtr
                    .filename = Path.GetFileName(s)
                    ' The size is shown in KB with one decimal, e.g. 1,572,864 bytes / 1024 =
                    ' 1536.0, and 1000 bytes gives 0.976…, rounded to 1.0.
                    .sizeKB = Math.Round((fInfo.Length / 1024), 1)
                    .gps_status = MStream.GetBuffer
                    .upload_status = MStream.GetBuffer
                End With
                dt.Rows.Add(dtr)
                dtr = Nothing
                fInfo = Nothing
            Next

            dgv.DataSource = dt
            ' The column order is set by name, so these names must exist in flickrDataTable; an
            ' unknown name throws, and the rest of the layout is skipped.
            dgv.Columns("upload_status").DisplayIndex = 0
            dgv.Columns("gps_status").DisplayIndex = 1
            dgv.Columns("selected").DisplayIndex = 2
            dgv.Columns("filename").DisplayIndex = 3
            dgv.Columns("sizeKB").DisplayIndex = 4
            dgv.Columns("title").DisplayIndex = 5
            dgv.Columns("description").DisplayIndex = 6
            dgv.Columns("tags").DisplayIndex = 7
            dgv.Columns("familyphoto").DisplayIndex = 8
            dgv.Columns("friendphoto").DisplayIndex = 9
            dgv.Columns("publicphoto").DisplayIndex = 10

            dgv.Columns("filename").ReadOnly = True
            dgv.Columns("sizeKB").ReadOnly = True
            dgv.Columns("gps_status").ReadOnly = True

            ' The gps column holds the raw "lat|lon" text; its state is shown through the
            ' gps_status icon instead.
            dgv.Columns("gps").Visible = False
            dgv.Columns("upload_status").HeaderText = ""
            dgv.Columns("gps_status").HeaderText = "GPS"

            Cursor.Current = Cursors.Default

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim Foto As String = ""
        Dim FotoID As String = ""
        Dim Latitude As Double = 0
        Dim Longitude As Double = 0
        Dim FotoTotal As Integer = 0
        Dim FotoFails As Integer = 0

        Dim MStream As MemoryStream = Nothing

        ' Authorization runs again on every upload run, before any row is processed.
        FlickrAuthorization()

        If Me.flickr.IsAuthenticated = False Then
            status.Text = funkce.MDXML.Get_MessagesByID(148, "")
            Exit Sub
        End If

        pb.Visible = True
        My.Application.DoEvents()

        MStream = New MemoryStream

        For Each dtr As flickr.flickrRow In dt.Rows
            Cursor.Current = Cursors.WaitCursor
            If dtr.selected Then
                status.Text = funkce.MDXML.Get_MessagesByID(146, "")
                status_fn.Text = dtr.filename
                ' The bar's maximum is the file size in bytes worked back from the rounded KB,
                ' e.g. 1536.0 KB gives 1,572,864. Rounding can make it smaller than the real size,
                ' which is why OnUploadProgress caps the value.
                pb.Maximum = CInt(1024 * dtr.sizeKB)
                Foto = Path.Combine(SelectedFolder, dtr.filename)
                FotoTotal += 1
                ' Each row gets its own stream, so its status icon bytes are separate from other
                ' rows.
                MStream = New MemoryStream
                Try


                    ' The returned photo ID is needed to attach the location afterwards.
                    FotoID = Me.flickr.UploadPicture(Foto, dtr.title, dtr.description, dtr.tags, dtr.publicphoto, dtr.familyphoto, dtr.friendphoto)

                    ' The photo is geotagged only when GPS is switched on and the row holds
                    ' "lat|lon" text, e.g. "49.19|16.6" splits into 49.19 and 16.6. The text was
                    ' written with the current culture, and CDbl reads it back with the same
                    ' culture.
                    If CheckBox1.Checked And dtr.gps.Contains("|") Then
                        status.Text = funkce.MDXML.Get_MessagesByID(147, "")
                        Latitude = CDbl(dtr.gps.Split("|"c)(0))
                        Longitude = CDbl(dtr.gps.Split("|"c)(1))
                        Me.flickr.PhotosGeoSetLocation(FotoID, Latitude, Longitude)
                    End If

                    ' The success icon is reached only when the upload and the optional geotag
                    ' both succeed; a geotag failure after a good upload still counts as a fail.
                    My.Resources._16_square_green_check.Save(MStream, Imaging.ImageFormat.Png)
                Catch ex As Exception
                    FotoFails += 1
                    My.Resources._16_message_warn.Save(MStream, Imaging.ImageFormat.Png)
                End Try
                dtr.upload_status = MStream.GetBuffer
            End If

        Next

        Cursor.Current = Cursors.Default
        pb.Visible = False
        ' The summary is formatted with succeeded, total and failed counts, e.g. 5 selected with 1
        ' failure gives 4, 5 and 1.
        status.Text = funkce.MDXML.Get_MessagesByID(82, "") & String.Format(funkce.MDXML.Get_MessagesByID(149, ""), FotoTotal - FotoFails, FotoTotal, FotoFails)
        status_fn.Text = ""
    End Sub

    Private Sub OnUploadProgress(ByVal sender As Object, ByVal e As FlickrNet.UploadProgressEventArgs)
        ' A completed upload resets the bar to zero. Otherwise the byte count is capped at
        ' Maximum, and DoEvents lets the form repaint during the synchronous upload.
        If e.UploadComplete Then
            pb.Value = 0
        Else
            pb.Value = Math.Min(e.Bytes, pb.Maximum)
        End If
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Picks the text column that UpdateColumn writes.
    ''' </summary>
    Private Enum TypSloupce
        TypTitle
        TypDescription
        TypTags
    End Enum

    ''' <summary>
    ''' Picks the Boolean column that CheckAll sets.
    ''' </summary>
    Private Enum TypZaskrtavatka
        TypSelected
        TypFamily
        TypFriend
        TypPublic
    End Enum

    ''' <summary>
    ''' Zaškrtne zaškrtávátko celého DataGridView
    ''' </summary>
    ''' <param name="Typ"></param>
    ''' <remarks></remarks>
    Private Sub CheckAll(ByVal Typ As TypZaskrtavatka, ByVal Zaskrtnuto As Boolean)
        ' Every row of dt is set directly, and the bound grid picks up the changes. Each row is
        ' wrapped in its own Try, so one failing row does not stop the rest.
        If dt Is Nothing Then Exit Sub
        dgv.SuspendLayout()

        For Each dtr As flickr.flickrRow In dt.Rows
            Try
                Select Case Typ
                    Case TypZaskrtavatka.TypSelected
                        dtr.selected = Zaskrtnuto
                    Case TypZaskrtavatka.TypFamily
                        dtr.familyphoto = Zaskrtnuto
                    Case TypZaskrtavatka.TypFriend
                        dtr.friendphoto = Zaskrtnuto
                    Case TypZaskrtavatka.TypPublic
                        dtr.publicphoto = Zaskrtnuto
                    Case Else
                End Select
            Catch ex As Exception
            End Try
        Next
        dgv.ResumeLayout()
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' Selecting or clearing every row changes the upload total, so it is computed again.
        CheckAll(TypZaskrtavatka.TypSelected, CheckBox3.Checked)
        UpdateTotalUpload()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        CheckAll(TypZaskrtavatka.TypFamily, CheckBox4.Checked)
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        CheckAll(TypZaskrtavatka.TypFriend, CheckBox5.Checked)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton7.CheckedChanged
        ' The apply button is enabled only when both a target (title, description or tags) and a
        ' source are chosen. RadioButton3 reads the metadata tag, and RadioButton4 uses TextBox1.
        GlassButton1.Enabled = (RadioButton1.Checked Or RadioButton2.Checked Or RadioButton7.Checked) And (RadioButton3.Checked Or RadioButton4.Checked)
    End Sub


    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        ' RadioButton3 calls UpdateColumn without a value, which makes it read the tag chosen in
        ' FlatComboBox1 from each file. The other source passes TextBox1's text.
        If RadioButton1.Checked Then
            If RadioButton3.Checked Then
                UpdateColumn(TypSloupce.TypTitle)
            Else
                UpdateColumn(TypSloupce.TypTitle, TextBox1.Text)
            End If
        ElseIf RadioButton2.Checked Then
            If RadioButton3.Checked Then
                UpdateColumn(TypSloupce.TypDescription)
            Else
                UpdateColumn(TypSloupce.TypDescription, TextBox1.Text)
            End If
        ElseIf RadioButton7.Checked Then
            If RadioButton3.Checked Then
                UpdateColumn(TypSloupce.TypTags)
            Else
                UpdateColumn(TypSloupce.TypTags, TextBox1.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates one COLUMN in DGV by manual or by tag value.
    ''' </summary>
    ''' <param name="Typ">Type of column</param>
    ''' <param name="Hodnota">(optional) value</param>
    ''' <remarks></remarks>
    Private Sub UpdateColumn(ByVal Typ As TypSloupce, Optional ByVal Hodnota As String = Nothing)
        Dim foto As String = ""
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim MDclass As String = ""
        Dim MDvalue As String = ""

        If dt Is Nothing Then Exit Sub
        ' Any text that is not Nothing, including empty text, is written unchanged to every row
        ' without opening any file.
        If Hodnota IsNot Nothing Then
            For Each dtr As flickr.flickrRow In dt.Rows
                Select Case Typ
                    Case TypSloupce.TypTitle
                        dtr.title = Hodnota
                    Case TypSloupce.TypDescription
                        dtr.description = Hodnota
                    Case TypSloupce.TypTags
                        dtr.tags = Hodnota
                End Select
            Next
            Exit Sub
        End If

        'try to read metadata by GETID:
        Cursor.Current = Cursors.WaitCursor
        For Each dtr As flickr.flickrRow In dt.Rows
            Try
                status.Text = String.Format(funkce.MDXML.Get_MessagesByID(135, ""), dtr.filename)
                foto = Path.Combine(SelectedFolder, dtr.filename)
                ' The tag name comes from the combo's displayed text passed through BezClass, and
                ' it is the same for every row.
                MDclass = EXIFeditor.Metadata.BezClass(FlatComboBox1.Text)
                My.Application.DoEvents()

                ' Each file is opened and read in full. If reading fails, that row keeps its old
                ' value, and the loop goes on.
                MD = New EXIFeditor.Metadata(foto)
                MD.ReadAllMetadata()

                Dim row As EXIFeditor.Metadata.MD_row = MD(MDclass)
                MDvalue = EXIFeditor.Metadata.GetStringValue(row)

                ' A missing tag value becomes empty text, so the column is cleared rather than
                ' left unset.
                If MDvalue Is Nothing Then MDvalue = ""

                Select Case Typ
                    Case TypSloupce.TypTitle
                        dtr.title = MDvalue
                    Case TypSloupce.TypDescription
                        dtr.description = MDvalue
                    Case TypSloupce.TypTags
                        dtr.tags = MDvalue
                End Select

            Catch ex As Exception

            End Try

        Next
        MD = Nothing
        status.Text = funkce.MDXML.Get_MessagesByID(82, "")
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim foto As String = ""
        Dim Latitude As Double = 0
        Dim Longitude As Double = 0
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim MDclass As String = ""
        Dim MStream As MemoryStream = Nothing
        Dim v_lat As String = ""

        If dt Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        'Po zmìnì zaškrtávátka pøeèíst data a buï vynulovat, nebo pøeèíst:
        For Each dtr As flickr.flickrRow In dt.Rows
            Try
                ' When checked, a row that already holds "lat|lon" keeps it. Otherwise EXIF GPS is
                ' read, and the S and W references make the value negative, e.g. 33.9 S and 151.2
                ' E give "-33.9|151.2". When unchecked, every row gets the blank icon and empty
                ' gps text.
                If CheckBox1.Checked Then
                    status.Text = String.Format(funkce.MDXML.Get_MessagesByID(135, ""), dtr.filename)
                    If dtr.gps.Contains("|") Then
                        v_lat = dtr.gps
                    Else
                        foto = Path.Combine(SelectedFolder, dtr.filename)
                        MDclass = EXIFeditor.Metadata.BezClass(FlatComboBox1.Text)
                        My.Application.DoEvents()

                        MD = New EXIFeditor.Metadata(foto)
                        MD.ReadAllMetadata()

                        Latitude = MD.EXIF_GPS_Latitude
                        Longitude = MD.EXIF_GPS_Longitude
                        If MD.EXIF_GPS_LatitudeRef = "S" Then
                            Latitude = -Latitude
                        End If
                        If MD.EXIF_GPS_LongitudeRef = "W" Then
                            Longitude = -Longitude
                        End If

                        ' The coordinates are written with the current culture, the same one CDbl
                        ' uses to parse them at upload.
                        v_lat = String.Format("{0}|{1}", Latitude, Longitude)
                    End If
                    MStream = New MemoryStream
                    ' If the latitude or longitude is zero, the row gets no coordinates and the
                    ' "no GPS" icon.
                    If MD.EXIF_GPS_Latitude = 0 Or MD.EXIF_GPS_Longitude = 0 Then
                        dtr.gps = ""
                        My.Resources.globe_no_green16.Save(MStream, ImageFormat.Png)
                    Else
                        dtr.gps = v_lat
                        My.Resources.globe_green16.Save(MStream, ImageFormat.Png)
                    End If
                    dtr.gps_status = MStream.GetBuffer

                Else
                    MStream = New MemoryStream
                    My.Resources.bila16.Save(MStream, ImageFormat.Png)
                    dtr.gps_status = MStream.GetBuffer
                    'nastavit prázdnou hodnotu
                    dtr.gps = ""
                End If
            Catch ex As Exception

            End Try

        Next
        MStream = Nothing
        MD = Nothing
        status.Text = funkce.MDXML.Get_MessagesByID(82, "")
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Zaškrtne nebo odškrtne bloky zámku gPS, rodina, pøátelé.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Všechno se dá pøevést na CheckAll funkci.</remarks>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged, RadioButton6.CheckedChanged
        ' RadioButton5 enables the family and friend checkboxes and applies them only when they
        ' are checked. Any other choice clears both flags on every row. The public flag follows
        ' RadioButton6 in every case.
        CheckBox4.Enabled = RadioButton5.Checked
        CheckBox5.Enabled = RadioButton5.Checked
        If RadioButton5.Checked Then
            If CheckBox4.Checked Then
                CheckAll(TypZaskrtavatka.TypFamily, CheckBox4.Checked)
            End If
            If CheckBox5.Checked Then
                CheckAll(TypZaskrtavatka.TypFriend, CheckBox5.Checked)
            End If
        Else
            CheckAll(TypZaskrtavatka.TypFamily, False)
            CheckAll(TypZaskrtavatka.TypFriend, False)
        End If

        CheckAll(TypZaskrtavatka.TypPublic, RadioButton6.Checked)
    End Sub


    Private Sub dgv_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellEndEdit
        ' Only edits in the selected column can change the upload total.
        If e.ColumnIndex = dgv.Columns("selected").Index Then
            UpdateTotalUpload()
        End If
    End Sub

    Private Sub UpdateTotalUpload()
        Dim TotalUploadKB As Integer = 0
        Dim Count As Integer = 0
        Dim SumKB As Object = Nothing

        Try
            ' Compute sums sizeKB over the selected rows and returns DBNull when none are
            ' selected, which leaves the total at 0. For example, 1536.0 + 250.4 = 1786.4, and
            ' CInt makes that 1786.
            SumKB = dt.Compute("Sum(sizeKB)", "selected=true")
            If Not IsDBNull(SumKB) Then TotalUploadKB = CInt(SumKB)
            If dt IsNot Nothing Then
                Count = dt.Select("selected=true").Count
                ' The upload button is enabled only while at least one row is selected.
                ToolStripButton1.Enabled = Count > 0
                status_fn.Text = String.Format("Total upload: {0} kB", TotalUploadKB)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgv_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellMouseEnter
        Dim foto As String = ""
        Dim dtrv As DataRowView = Nothing
        Dim dtr As flickr.flickrRow = Nothing
        Dim p As Point = Nothing

        Try

            ' The preview appears only while it is switched on and the pointer is over a filename
            ' cell. A header cell has row index -1, so the row lookup throws, the exception is
            ' caught, and nothing is shown.
            If ShowPreview = False Then Exit Sub
            If e.ColumnIndex <> dgv.Columns("filename").Index Then Exit Sub

            Cursor.Current = Cursors.AppStarting

            p = Me.PointToClient(MousePosition)
            ' The preview is placed 5 pixels right of and below the pointer, in the form's client
            ' coordinates.
            p.Offset(5, 5)
            Me.Controls.Item("SmallPreview").BringToFront()
            dtrv = CType(dgv.Rows(e.RowIndex).DataBoundItem, DataRowView)
            dtr = CType(dtrv.Row, flickr.flickrRow)
            foto = Path.Combine(SelectedFolder, dtr.filename)

            With SmallPreviewCtrl
                ' The quick preview setting loads the whole image from the file; otherwise a
                ' thumbnail of 300 by 200 is used.
                If My.Settings.geotagger_quick_preview Then
                    PreviewImg = Image.FromFile(foto)
                Else
                    PreviewImg = EXIFeditor.Metadata.GetThumnailImage(foto, True, 300, 200)
                End If

                .filename = dtr.filename
                .obrazek.Image = PreviewImg
                .Visible = True
                .Location = p
            End With
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub dgv_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv.CellMouseLeave
        If ShowPreview = False Then Exit Sub
        With SmallPreviewCtrl
            ' The image is detached from the control before it is disposed, and disposing releases
            ' the file that Image.FromFile keeps open.
            .Visible = False
            .obrazek.Image = Nothing
        End With

        If PreviewImg IsNot Nothing Then
            PreviewImg.Dispose()
            PreviewImg = Nothing
        End If

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' ToolStripButton3 acts as a toggle, and the hover handlers read this flag.
        ShowPreview = ToolStripButton3.Checked
    End Sub

End Class
