Imports System.IO
Imports Google.GData.Photos

''' <summary>
''' Uploads photos of a folder into Picasa web albums: sign in, tick albums and photos, and give
''' each photo a caption, typed or taken from one of its tags.
''' </summary>
Public Class picasa_upload

    ''' <summary>
    ''' Set by a successful sign-in and cleared on any failure; PovolitUpload enables upload only
    ''' while it is set, and every insert goes through it.
    ''' </summary>
    Private service As PicasaService = Nothing
    ''' <summary>
    ''' Upload paths are built from this folder, and it is saved as the recent folder on close.
    ''' </summary>
    Private SelectedFolder As String = ""

    Private Sub picasa_upload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        user_tb.Text = My.Settings.Picasa_username
        caption_tb.Text = My.Settings.Picasa_recent_manual_value
        Try
            With tag_cb
                .ValueMember = "ID"
                .DisplayMember = "TagFullName"
                ' Any binding failure is swallowed, and the dialog then opens with an empty tag
                ' list.
                .DataSource = funkce.MDXML.Get_Metadata_Printable_Datatable
            End With
            tag_cb.SelectedValue = My.Settings.Picasa_recent_selected_tag_value
        Catch ex As Exception
        End Try
        ' The last folder is reopened only if it still exists; otherwise the photo list stays
        ' empty.
        If Directory.Exists(My.Settings.Picasa_recent_folder) Then NactiSlozku(My.Settings.Picasa_recent_folder)
        PovolitUpload()
    End Sub

    Private Sub picasa_upload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, the close box included; CInt of a Nothing SelectedValue gives 0,
        ' and any other failure is ignored.
        Try
            With My.Settings
                .Picasa_username = user_tb.Text
                .Picasa_recent_folder = SelectedFolder
                .Picasa_recent_manual_value = caption_tb.Text
                .Picasa_recent_selected_tag_value = CInt(tag_cb.SelectedValue)
                .Save()
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Signs in and shows the user's albums.
    ''' </summary>
    Private Sub login_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles login_btn.Click
        Dim feed As PicasaFeed = Nothing
        Dim album As AlbumAccessor = Nothing
        Dim tile As picasa_album = Nothing

        ' Old tiles go first, so the count shown below covers only the new feed.
        albums_flp.Controls.Clear()
        Cursor.Current = Cursors.WaitCursor
        Try
            ' A new service on each sign-in, so signing in as another user replaces the previous
            ' credentials.
            service = New PicasaService(Application.ProductName)
            service.setUserCredentials(user_tb.Text, password_tb.Text)
            feed = service.Query(New AlbumQuery(PicasaQuery.CreatePicasaUri(user_tb.Text)))

            For Each entry As PicasaEntry In feed.Entries
                album = New AlbumAccessor(entry)
                tile = New picasa_album
                With tile
                    ' The album ID kept in the tile's Tag is what upload_btn_Click builds each
                    ' upload URI from.
                    .Tag = album.Id
                    .album_name.Text = album.AlbumTitle
                    .album_count.Text = String.Format("{0} photos", album.NumPhotos)
                    .alb_access.Text = album.Access
                    .alb_date.Text = entry.Published.ToShortDateString
                    .alb_picture.Size = My.Settings.Picasa_default_album_size
                    .alb_picture.Image = My.Resources.picasa16
                    ' The picture points back to its tile, so Album_Click can reach the tile's
                    ' check box from the sender.
                    .alb_picture.Tag = tile
                End With
                AddHandler tile.alb_picture.Click, AddressOf Album_Click
                AddHandler tile.CheckBox1.CheckedChanged, AddressOf Vyber_Changed
                albums_flp.Controls.Add(tile)
            Next
            status.Text = String.Format("{0} albums", albums_flp.Controls.Count)
        Catch ex As Exception
            ' Clearing service keeps upload disabled until a sign-in succeeds; tiles added before
            ' the error stay listed.
            service = Nothing
            status.Text = ex.Message
        End Try
        Cursor.Current = Cursors.Default
        PovolitUpload()
    End Sub

    Private Sub Album_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is the tile's picture, whose Tag holds the tile; toggling the check box then
        ' raises Vyber_Changed.
        Dim tile As picasa_album = CType(CType(sender, Control).Tag, picasa_album)
        tile.CheckBox1.Checked = Not tile.CheckBox1.Checked
    End Sub

    Private Sub Vyber_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        PovolitUpload()
    End Sub

    Private Sub folder_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles folder_btn.Click
        Dim dlg As New FolderBrowserDialog

        If Directory.Exists(SelectedFolder) Then
            dlg.SelectedPath = SelectedFolder
        Else
            ' The browser starts in the current folder while it exists, otherwise in the user's
            ' Pictures folder.
            dlg.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        End If
        If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        NactiSlozku(dlg.SelectedPath)
        PovolitUpload()
    End Sub

    ''' <summary>
    ''' Lists the JPEG photos of the folder, all ticked.
    ''' </summary>
    Private Sub NactiSlozku(ByVal slozka As String)
        SelectedFolder = slozka
        folder_lbl.Text = slozka
        files_clb.Items.Clear()
        Try
            ' The pattern takes .jpg and .jpeg files of this folder only, each added ticked; if
            ' the listing fails, the message goes to the status line and the list stays empty,
            ' though SelectedFolder is already changed.
            For Each s As String In Directory.GetFiles(slozka, "*.jp*g", SearchOption.TopDirectoryOnly)
                files_clb.Items.Add(Path.GetFileName(s), True)
            Next
        Catch ex As Exception
            status.Text = ex.Message
        End Try
    End Sub

    Private Sub files_clb_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles files_clb.ItemCheck
        ' ItemCheck comes before the item changes, so the count is taken once it has.
        BeginInvoke(New MethodInvoker(AddressOf PovolitUpload))
    End Sub

    Private Sub caption_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tag_rb.CheckedChanged, manual_rb.CheckedChanged
        tag_cb.Enabled = tag_rb.Checked
        caption_tb.Enabled = manual_rb.Checked
    End Sub

    Private Sub PovolitUpload()
        Dim alba As Integer = 0
        For Each tile As picasa_album In albums_flp.Controls
            If tile.CheckBox1.Checked Then alba += 1
        Next
        ' Upload needs all three: a signed-in service, at least one ticked album and at least one
        ' ticked photo.
        upload_btn.Enabled = service IsNot Nothing And alba > 0 And files_clb.CheckedItems.Count > 0
    End Sub

    ''' <summary>
    ''' Uploads every ticked photo into every ticked album, with its caption.
    ''' </summary>
    Private Sub upload_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upload_btn.Click
        Dim foto As String = ""
        Dim popis As String = ""
        Dim nahrano As PicasaEntry = Nothing
        Dim celkem As Integer = 0
        Dim chyby As Integer = 0

        Cursor.Current = Cursors.WaitCursor
        pb.Value = 0
        ' Maximum becomes ticked albums times ticked photos, e.g. 2 albums and 5 photos give 10
        ' steps, one per attempt including failed ones.
        pb.Maximum = 0
        For Each tile As picasa_album In albums_flp.Controls
            If tile.CheckBox1.Checked Then pb.Maximum += files_clb.CheckedItems.Count
        Next
        For Each tile As picasa_album In albums_flp.Controls
            If tile.CheckBox1.Checked Then
                For Each jmeno As String In files_clb.CheckedItems
                    foto = Path.Combine(SelectedFolder, jmeno)
                    celkem += 1
                    status.Text = funkce.MDXML.Get_MessagesByID(146, "") & " " & jmeno
                    ' Lets the status text repaint between uploads, which run on the UI thread.
                    My.Application.DoEvents()
                    Try
                        ' The caption is worked out again for each album, so with tag captions
                        ' each photo is read once per ticked album.
                        If tag_rb.Checked Then
                            popis = PopisZTagu(foto)
                        Else
                            popis = caption_tb.Text
                        End If
                        ' The file is opened read-only and closed as soon as Insert returns.
                        Using fs As New FileStream(foto, FileMode.Open, FileAccess.Read)
                            nahrano = service.Insert(New Uri(PicasaQuery.CreatePicasaUri(user_tb.Text, CStr(tile.Tag))), fs, "image/jpeg", jmeno)
                        End Using
                        ' An empty caption skips the second request; otherwise the returned entry
                        ' is updated with the summary.
                        If popis <> "" Then
                            nahrano.Summary.Text = popis
                            nahrano.Update()
                        End If
                    Catch ex As Exception
                        ' A failure counts against this one attempt and the loop goes on;
                        ' status_fn keeps only the last error message.
                        chyby += 1
                        status_fn.Text = ex.Message
                    End Try
                    pb.PerformStep()
                Next
            End If
        Next
        pb.Value = 0
        ' The format receives the successful, attempted and failed counts in that order, e.g. 10
        ' attempts with 2 errors give 8, 10 and 2.
        status.Text = funkce.MDXML.Get_MessagesByID(82, "") & String.Format(funkce.MDXML.Get_MessagesByID(149, ""), celkem - chyby, celkem, chyby)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The caption taken from the chosen tag of the photo; "" when the photo lacks it.
    ''' </summary>
    Private Function PopisZTagu(ByVal foto As String) As String
        Dim md As New EXIFeditor.Metadata(foto, funkce.MDXML.GetMetadataDatatable)
        ' The key looked up in md.y is the chosen tag's shown name passed through BezClass.
        Dim klic As String = EXIFeditor.Metadata.BezClass(tag_cb.Text)
        Dim vystup As String = Nothing

        ' No error is caught here; a read failure reaches upload_btn_Click, which counts that
        ' photo as failed.
        md.ReadAllMetadata()
        If md.y.ContainsKey(klic) Then vystup = EXIFeditor.Metadata.GetStringValue(CType(md.y(klic), EXIFeditor.Metadata.MD_row))
        ' A tag whose value reads as Nothing also gives "", so no caption is set.
        If vystup Is Nothing Then vystup = ""
        Return vystup
    End Function

    Private Sub close_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles close_btn.Click
        Me.Close()
    End Sub

End Class
