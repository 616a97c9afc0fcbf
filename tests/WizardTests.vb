Imports System.Collections.Specialized
Imports System.Drawing
Imports System.Windows.Forms
Imports EXIFeditor

''' <summary>
''' The batch wizards, write options, new tag and upload dialogs of the Tools menu and the write
''' path, as far as they run without WPF. Under Mono every step that reads or writes a photo's
''' metadata (New Metadata, ZapsatBezRekomprese, the WPF encoders) cannot run: the last wizard
''' pages, CopyMetadata and SavePicture's Save are left out.
''' </summary>
Public Class WizardTests

    ''' <summary>Small JPEG photos (a.jpg, b.jpg, ...) of the given sizes in a new temp folder.</summary>
    Private Shared Function Photos(ParamArray sizes As Size()) As String()
        ' Each photo is a blank bitmap saved as JPEG. Its name is a letter counted from "a" by the
        ' number of files already made, so the first is a.jpg and the second b.jpg.
        Dim dir = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(dir)
        Dim files As New List(Of String)
        For Each s In sizes
            Dim fn = Path.Combine(dir, ChrW(AscW("a"c) + files.Count) & ".jpg")
            Using bmp As New Bitmap(s.Width, s.Height)
                bmp.Save(fn, Imaging.ImageFormat.Jpeg)
            End Using
            files.Add(fn)
        Next
        Return files.ToArray
    End Function

    ''' <summary>Runs the body and puts the named settings back afterwards (the dialogs save them).</summary>
    Private Shared Sub KeepingSettings(names As String(), body As Action)
        ' Snapshots the named settings, runs the body, and restores them in Finally, so they come
        ' back even when an assertion fails. Save then writes the restored values.
        Dim s = DataTests.Settings
        ' A StringCollection is copied element by element. If the snapshot kept the same instance,
        ' the body's in-place changes would show up in the snapshot too.
        Dim old = names.Select(Function(n) If(TypeOf s(n) Is StringCollection, CopyOf(s(n)), s(n))).ToArray
        Try
            DataTests.Loaded()
            body()
        Finally
            ' The old array is parallel to names, so index i restores the setting names(i).
            For i = 0 To names.Length - 1
                s(names(i)) = old(i)
            Next
            s.Save()
        End Try
    End Sub

    Private Shared Function CopyOf(c As StringCollection) As StringCollection
        Dim copy As New StringCollection
        For Each item In c
            copy.Add(item)
        Next
        Return copy
    End Function

    ''' <summary>
    ''' Returns the captions of the direct child nodes in collection order, so a summary tree level
    ''' can be compared with a plain string array.
    ''' </summary>
    Private Shared Function Texts(nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    <Fact>
    Public Sub BatchWizardTurnsToTheSummaryOfItsPhotosAndAction()
        ' Two 64x48 photos are handed over one by one, as the main window's Tools > Wizard would
        ' do.
        Dim files = Photos(New Size(64, 48), New Size(64, 48))
        DataTests.Loaded()
        Using w As New MEwizard
            ' Tools > Wizard hands over the listed photos
            For Each f In files
                w.PridejFotku(f)
            Next
            w.Show()
            w.Wizard1.Next()
            Assert.Equal("Action", w.Header1.Title)
            ' Next stays disabled on the Action page until an action is picked. Clicking
            ' change_text_btn picks "Change texts".
            Assert.False(w.Wizard1.NextEnabled)
            w.change_text_btn.PerformClick()
            w.Wizard1.Next()
            Assert.Equal("Photos", w.Header1.Title)
            Assert.True(w.Wizard1.NextEnabled)
            w.Wizard1.Next()
            ' one editor per offered tag; a ticked one would reach Metadata (WPF) on the summary
            Assert.Equal(6, w.FlowLayoutPanel1.Controls.Count)
            w.Wizard1.Next()
            Assert.Equal("Step 5 of 6", w.Text)
            Dim nodes = w.tree_summary.Nodes
            ' Summary nodes are looked up by their node names. The photos node shows the count in
            ' its caption and lists the full paths as children, in the order given.
            Assert.Equal("Photos (2)", nodes("files_node").Text)
            Assert.Equal(files, Texts(nodes("files_node").Nodes))
            Assert.Equal("Action: Change texts", nodes("action_node").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveMetadataWizardSummarisesFolderFileTypeAndTheTagsOfASavedList()
        ' Only MyPrefferedTagList is snapshotted, since the test overwrites it with two saved
        ' lists.
        KeepingSettings({"MyPrefferedTagList"},
            Sub()
                Dim files = Photos(New Size(64, 48), New Size(64, 48))
                Dim out = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
                Directory.CreateDirectory(out)
                ' Each saved list is written as a name, a bar and comma-separated tag numbers.
                ' Authors holds 171 and 164, and Make holds 164 alone.
                DataTests.Settings("MyPrefferedTagList") = New StringCollection From {"Authors|171,164", "Make|164"}
                funkce.SeznamFotek.Clear()
                funkce.SeznamFotek.AddRange(files)  ' the photos listed in the main window
                Using w As New RemoveTagsWizard
                    w.Rezim = RemoveTagsWizard.MujRezim.RemoveMetadata
                    w.Show()
                    w.Wizard1.Next()
                    Assert.Equal("Remove metadata - Step 2 of 7", w.Text)
                    Assert.Equal({"Photos", "Choose the photos."}, {w.Header1.Title, w.Header1.Description})
                    Assert.Equal(2, w.seznam_fotek.Controls.Count)
                    w.Wizard1.Next()
                    ' The destination box starts out holding the folder of the first photo, and is
                    ' then replaced with a new empty folder.
                    Assert.Equal(Path.GetDirectoryName(files(0)), w.TextBox1.Text)
                    w.TextBox1.Text = out
                    w.Wizard1.Next()
                    w.CheckBox1.Checked = True
                    ' Ticking CheckBox1 and choosing PNG appears later in the summary as "Change
                    ' filetype: True" with a "filetype: PNG" child.
                    w.FlatComboBox1.SelectedItem = "PNG"
                    w.Wizard1.Next()
                    w.CheckBox4.Checked = True
                    w.CheckBox3.Checked = True
                    ' Both saved lists are offered, including Make with its single tag. Index 0
                    ' selects Authors.
                    Assert.Equal(2, w.FlatComboBox2.Items.Count)  ' a list of one tag is offered too
                    w.FlatComboBox2.SelectedIndex = 0  ' the saved list "Authors"
                    w.Wizard1.Next()
                    Assert.Equal("Remove metadata - Step 6 of 7", w.Text)
                    Assert.Equal("Summary", w.Header1.Title)
                    Dim nodes = w.tree_summary.Nodes
                    Assert.Equal(files, Texts(nodes("files_node").Nodes))
                    Assert.Equal({"Remove metadata"}, Texts(nodes("action_node").Nodes))
                    Assert.Equal({out}, Texts(nodes("dest_node").Nodes))
                    Assert.Equal({"Change filetype: True"}, Texts(nodes("options_node").Nodes))
                    Assert.Equal({"filetype: PNG"}, Texts(nodes("options_node").Nodes(0).Nodes))
                    Dim exceptions = nodes("exceptions_node").Nodes
                    Assert.Equal({"Exceptions: True", "remove only the checked tags"}, Texts(exceptions))
                    ' The summary lists the Authors tags as 164 then 171, which is not the order
                    ' they were saved in.
                    Assert.Equal({"(164) Image.Make", "(171) Image.Artist"}, Texts(exceptions(1).Nodes))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportThumbnailsWizardSkipsTheTagsPageBothWays()
        ' ExportThumbs mode runs with a single photo taken from the main window's list.
        Dim files = Photos(New Size(64, 48))
        DataTests.Loaded()
        funkce.SeznamFotek.Clear()
        funkce.SeznamFotek.AddRange(files)
        Using w As New RemoveTagsWizard
            w.Rezim = RemoveTagsWizard.MujRezim.ExportThumbs
            w.Show()
            w.Wizard1.Next()
            w.Wizard1.Next()
            ' After three Next calls the wizard is on wp_predvolby, which the title later shows as
            ' step 4.
            w.Wizard1.Next()
            Assert.Same(w.wp_predvolby, w.Wizard1.Page)
            ' One Next from step 4 lands on wp_zpracovani at step 6, passing over step 5. Back
            ' from there returns straight to step 4.
            w.Wizard1.Next()
            Assert.Same(w.wp_zpracovani, w.Wizard1.Page)
            Assert.Equal("Export thumbnails - Step 6 of 7", w.Text)
            Assert.Equal({"Export thumbnails"}, Texts(w.tree_summary.Nodes("action_node").Nodes))
            w.Wizard1.Back()
            Assert.Same(w.wp_predvolby, w.Wizard1.Page)
            Assert.Equal("Export thumbnails - Step 4 of 7", w.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WriteOptionsAreSavedAndReadBackAndTheRenameMaskJoinsTheRecentOnes()
        ' Every setting the options dialog and the rename editor write is listed here, so all of
        ' them are restored.
        KeepingSettings({"FDO_output_path", "FDO_output_mode", "FDO_date_mode", "FDO_date_option_tag", "FDO_rename_active", "FDO_rename_mask", "FileRenameRecentMask"},
            Sub()
                Dim out = Path.GetTempPath
                ' Load lists the date tags through Metadata (WPF), so they are put in as Load does, the first selected
                Dim dateTags = Sub(o As FileDateOptions)
                                   o.typ_datumu.Items.Add(New ComboboxItem_ex("EXIF.Image.DateTime", "Image.DateTime"))
                                   o.typ_datumu.Items.Add(New ComboboxItem_ex("EXIF.Photo.DateTimeOriginal", "Photo.DateTimeOriginal"))
                                   o.typ_datumu.SelectedIndex = 0
                               End Sub
                Using o As New FileDateOptions
                    dateTags(o)
                    o.RadioButton5.Checked = True
                    o.TextBox1.Text = out
                    o.RadioButton3.Checked = True
                    ' Choosing the second item makes Photo.DateTimeOriginal the value saved as
                    ' FDO_date_option_tag.
                    o.typ_datumu.SelectedIndex = 1
                    o.CheckBox2.Checked = True
                    o.TextBox2.Text = "{filename}_x"
                    ' ToolStripButton1 both closes the dialog with OK and saves the choices.
                    o.ToolStripButton1.PerformClick()
                    Assert.Equal(DialogResult.OK, o.DialogResult)
                End Using
                Dim s = DataTests.Settings
                Assert.Equal(out, s("FDO_output_path"))
                ' The chosen radio buttons are stored as the numbers 1 and 2 asserted below.
                Assert.Equal(1, s("FDO_output_mode"))
                Assert.Equal(2, s("FDO_date_mode"))
                Assert.Equal("Photo.DateTimeOriginal", s("FDO_date_option_tag"))
                Assert.True(s("FDO_rename_active"))
                Assert.Equal("{filename}_x", s("FDO_rename_mask"))
                ' the dialog opened again shows them (its Load reads them, after the WPF part)
                Using o As New FileDateOptions
                    dateTags(o)
                    ' LoadOptions is private, so it is invoked through reflection. It must run
                    ' after dateTags, or there would be no date item for it to select.
                    o.GetType.GetMethod("LoadOptions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o, Nothing)
                    Assert.True(o.RadioButton5.Checked)
                    Assert.True(o.RadioButton3.Checked)
                    Assert.Equal("Photo.DateTimeOriginal", DirectCast(o.typ_datumu.SelectedItem, ComboboxItem_ex).Hodnota)
                    Assert.Equal(out, o.TextBox1.Text)
                    Assert.True(o.CheckBox2.Checked)
                    Assert.Equal("{filename}_x", o.TextBox2.Text)
                End Using
                ' OK in the rename pattern editor keeps the mask among the recent ones, once
                s("FileRenameRecentMask") = ""
                For i = 1 To 2
                    Using r As New FileRenameForm
                        r.Maska = "{filename}_x"
                        r.ToolStripButton1.PerformClick()
                        Assert.Equal(DialogResult.OK, r.DialogResult)
                    End Using
                Next
                Assert.Equal(vbTab & "{filename}_x", s("FileRenameRecentMask"))
            End Sub)
    End Sub

    <Fact>
    Public Sub NewTagListsAllTagsAndReturnsTheValueTypedInTheValueRow()
        KeepingSettings({"NewTagHistory"},
            Sub()
                Using t As New NewExifTag
                    t.Show()
                    ' The combo box must offer one item per row of the metadata table.
                    Assert.Equal(DataTests.Loaded().GetMetadataDatatable.Rows.Count, t.GroupedComboBox1.Items.Count)
                    t.SearchBox1.TextBox1.Text = "Artist"
                    t.SearchBox1.Button1.PerformClick()
                    Dim editor = t.Controls.OfType(Of edit_tb).Single
                    ' Searching for Artist places an edit_tb at the combo box's left edge and 3
                    ' pixels above Label3. Its bottom must stay above GlassButton1.
                    Assert.Equal(New Point(t.GroupedComboBox1.Left, t.Label3.Top - 3), editor.Location)
                    Assert.True(editor.Bottom < t.GlassButton1.Top)
                    editor.Value = "Jane Tester"
                    t.GlassButton1.PerformClick()
                    Assert.Equal(DialogResult.OK, t.DialogResult)
                    Assert.Equal("Image.Artist", t.AddNewTag.Name)
                    Assert.Equal("Jane Tester", t.AddNewTag.ValueNew)
                    ' The returned tag name has no prefix, while the history stores it as
                    ' "EXIF.Image.Artist".
                    Assert.True(DirectCast(DataTests.Settings("NewTagHistory"), StringCollection).Contains("EXIF.Image.Artist"))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub FlickrUploadSendsTheTickedPhotosOfTheFolderWithTheTitlesTyped()
        KeepingSettings({"Flickr_recent_folder", "Flickr_recent_selected_tag_value", "Flickr_recent_manual_value"},
            Sub()
                Dim files = Photos(New Size(64, 48), New Size(32, 32))
                Dim store = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
                ' FLICKRNET_STORE names a folder where each upload is read back as an XML record
                ' plus a "<id>.jpg" copy. The folder is named but never created by the test.
                Environment.SetEnvironmentVariable("FLICKRNET_STORE", store)
                DataTests.Settings("Flickr_recent_folder") = Path.GetDirectoryName(files(0))
                Using f As New flickr_upload, watch = Dialogs.Watched()
                    f.Show()
                    ' The answer is queued before the click that raises the dialog, so the dialog
                    ' is answered instead of blocking the test.
                    Dialogs.Answer(Dialogs.Press("OK"))
                    f.ToolStripButton2.PerformClick()  ' Open folder...
                    Assert.Equal(2, f.dgv.Rows.Count)
                    For Each r As DataGridViewRow In f.dgv.Rows
                        ' Titles are assigned by file name, so the order of the grid rows does not
                        ' matter.
                        r.Cells("title").Value = If(r.Cells("filename").Value = "a.jpg", "Red sea", "Green hills")
                    Next
                    f.CheckBox3.Checked = True
                    Dialogs.Answer(Dialogs.Press("OK"))
                    f.ToolStripButton1.PerformClick()  ' Upload, after the sign-in page
                    Assert.Equal("Done. 2 of 2 photos uploaded, 0 failed.", f.status.Text)
                End Using
                ' The upload records are keyed by their file attribute, so each photo's record can
                ' be found by name.
                Dim sent = Directory.GetFiles(store, "*.xml").Select(Function(x) XElement.Load(x)).ToDictionary(Function(p) p.@file)
                Assert.Equal("Red sea", sent("a.jpg").<title>.Value)
                Assert.Equal("Green hills", sent("b.jpg").<title>.Value)
                ' The stored copy of b.jpg must be byte-for-byte equal to the source photo.
                Assert.Equal(File.ReadAllBytes(files(1)), File.ReadAllBytes(Path.Combine(store, sent("b.jpg").@id & ".jpg")))
            End Sub)
    End Sub

    <Fact>
    Public Sub PicasaUploadPutsTheTickedPhotosIntoTheTickedAlbumWithTheCaption()
        KeepingSettings({"Picasa_username", "Picasa_recent_folder", "Picasa_recent_manual_value", "Picasa_recent_selected_tag_value"},
            Sub()
                Dim files = Photos(New Size(64, 48), New Size(32, 32))
                Dim store = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
                ' The store holds one folder per user with one folder per album. Jane gets two
                ' albums, Holidays and Work.
                Directory.CreateDirectory(Path.Combine(store, "jane", "Holidays"))
                Directory.CreateDirectory(Path.Combine(store, "jane", "Work"))
                Environment.SetEnvironmentVariable("PICASA_STORE", store)
                DataTests.Settings("Picasa_recent_folder") = Path.GetDirectoryName(files(0))
                Using f As New picasa_upload
                    f.Show()
                    ' Both photos of the recent folder start out ticked. Unticking b.jpg leaves
                    ' only a.jpg to upload.
                    Assert.Equal({"a.jpg", "b.jpg"}, f.files_clb.CheckedItems.Cast(Of String).OrderBy(Function(x) x))
                    f.files_clb.SetItemChecked(f.files_clb.Items.IndexOf("b.jpg"), False)
                    f.user_tb.Text = "jane"
                    f.login_btn.PerformClick()
                    Dim albums = f.albums_flp.Controls.Cast(Of picasa_album).ToDictionary(Function(a) a.album_name.Text)
                    albums("Holidays").CheckBox1.Checked = True
                    f.manual_rb.Checked = True
                    f.caption_tb.Text = "Summer by the sea"
                    ' Lets queued window messages run before Upload is clicked.
                    Application.DoEvents()
                    f.upload_btn.PerformClick()
                End Using
                ' Only a.jpg reaches the ticked album, together with a.jpg.txt holding the typed
                ' caption. The unticked Work album stays empty.
                Assert.Equal({"a.jpg", "a.jpg.txt"}, Directory.GetFiles(Path.Combine(store, "jane", "Holidays")).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
                Assert.Equal("Summer by the sea", File.ReadAllText(Path.Combine(store, "jane", "Holidays", "a.jpg.txt")))
                Assert.Empty(Directory.GetFiles(Path.Combine(store, "jane", "Work")))
            End Sub)
    End Sub

    <Fact>
    Public Sub PanoramaDialogTakesTheWholePictureOfTheChosenPhotoAsThePanorama()
        Dim files = Photos(New Size(400, 200), New Size(64, 48))
        DataTests.Loaded()
        ' The first photo is 400x200. Its full panorama size and cropped area must both equal the
        ' whole picture.
        Using g As New GPano With {.PictureFiles = New ArrayList(files), .SelectedPicture = files(0)}
            g.Show()
            Dim p = DirectCast(g.PropertyGrid1.SelectedObject, GPanoProperties)
            Assert.Equal({400, 200, 400, 200}, {p.FullPanoWidthPixels, p.FullPanoHeightPixels, p.CroppedAreaImageWidthPixels, p.CroppedAreaImageHeightPixels})
            Assert.Equal("equirectangular", p.ProjectionType)
            ' Choosing index 1 switches SelectedPicture to the 64x48 photo. The grid then shows a
            ' new properties object, so it is fetched again.
            g.ComboBox1.SelectedIndex = 1
            p = DirectCast(g.PropertyGrid1.SelectedObject, GPanoProperties)
            Assert.Equal(files(1), g.SelectedPicture)
            Assert.Equal({64, 48}, {p.FullPanoWidthPixels, p.FullPanoHeightPixels})
        End Using
    End Sub
End Class
