' Builds the main form's handlers for the photo list, the shared change queue, saving, GPS export
' and import, map lookups, the preview and the log. Edits are collected as PopisZmen entries in
' funkce.SeznamZmen by Add2PopisZmen, OpenAdvancedFeatures, ImportEXIF, ImportGPS and
' Add2ChangesQueue. SaveChanges then writes that one list to every file in filelist, logs the
' results into the tree view tv, clears the list and reloads the current file. After any change to
' the list, ZobrazitZmeny and Zmeny are called together to refresh the UI. After filelist changes,
' SeznamFotekUpdate must run so funkce.SeznamFotek and the menu states stay in step with it.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.MapProviders
Imports GMap.NET.Internals
Imports System.IO
Imports Google.GData.Client
Imports Google.GData.Extensions
Imports Google.GData.Photos
Imports GlassButton
Imports System.Globalization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds funkce.SeznamFotek from the paths held in filelist, then enables the save, remove,
    ''' upload, wizard and table-edit commands only while at least one photo is listed. Label6 shows
    ''' the count through message 65 as a format string. With no items, every listed command is
    ''' disabled.
    ''' </summary>
    Friend Sub SeznamFotekUpdate()
        funkce.SeznamFotek.Clear()
        For Each a As ComboboxItem_ex In filelist.Items
            funkce.SeznamFotek.Add(a.Hodnota)
        Next
        Try

        Catch ex As Exception
        End Try
        SaveToolStripMenuItem1.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        RemoveToolStripMenuItem1.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        RemoveALLFromListToolStripMenuItem.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        Label6.Text = String.Format(MDXML.Get_MessagesByID(65, ""), funkce.SeznamFotek.Count)
        ToolStripMenuItem4.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        ToolStripMenuItem6.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        UploadToPicasaToolStripMenuItem.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        UploadPicturesToFlickrToolStripMenuItem.Enabled = Not funkce.SeznamFotek.Count.Equals(0)
        GooglePanoramaToolStripMenuItem.Enabled = Not filelist.Items.Count = 0
        EditInTableToolStripMenuItem1.Enabled = Not filelist.Items.Count = 0
        EditInTableToolStripMenuItem.Enabled = Not filelist.Items.Count = 0
    End Sub

    ''' <summary>
    ''' Removes entries from the photo list, then resyncs SeznamFotek and the menu states from what
    ''' remains.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click, RemoveToolStripMenuItem1.Click
        ClearFileList(False)
        SeznamFotekUpdate()
    End Sub

    ''' <summary>
    ''' Same as the single remove, but passes True to ClearFileList. SeznamFotekUpdate then disables
    ''' the list-dependent commands once the list is empty.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click, RemoveALLFromListToolStripMenuItem.Click
        ClearFileList(True)
        SeznamFotekUpdate()


    End Sub

    ''' <summary>
    ''' Discards every pending change, refreshes the change display, and reloads the current file so
    ''' the editors show its stored values again.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click, ToolStripButton13.Click
        funkce.SeznamZmen.Clear()
        ZobrazitZmeny()
        Zmeny()
        NacteniDat(funkce.GetCurrentFileName)

    End Sub

    ''' <summary>
    ''' The commit button and both save menu items all write the change queue through the same
    ''' SaveChanges path.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommitChangesToolStripMenuItem.Click, Commit_btn.Click, SaveToolStripMenuItem1.Click
        SaveChanges()


    End Sub
    ''' <summary>
    ''' Applies the whole change queue to every photo in filelist in list order, one Metadata
    ''' instance per file. Each file gets its own root node in tv with a cloned "Tags" child. Save
    ''' actions sit under the root with icon 6, and other messages sit under the child with their
    ''' own icon. A failing file logs message 31 and the loop moves on, so one bad photo does not
    ''' stop the rest.
    ''' </summary>
    Private Sub SaveChanges()
        Dim i As ComboboxItem_ex = filelist.Items(0)

        Dim pocetOK As Integer = 0
        Dim pocetChyb As Integer = 0
        Dim novenazevsouboru As String = ""
        Dim RenameFile As RenamePatternClass = Nothing
        Dim MetaEditor As Metadata = Nothing
        Dim ChildNode As TreeNode = Nothing
        Dim ChildNodeLog As TreeNode = Nothing
        Dim tiffcompression As System.Windows.Media.Imaging.TiffCompressOption = System.Windows.Media.Imaging.TiffCompressOption.None
        Dim SFP As SavingFilesProgress = Nothing
        Dim FDO As New FileDateOptions

        ' In advanced mode the options dialog is shown first. Cancelling leaves the queue and the
        ' files untouched. Accepting supplies the TIFF compression; otherwise it stays None.
        If My.Settings.AdvancedMode = True Then

            With FDO
                .PocetSouboru = filelist.Items.Count
                .PocetZmen = funkce.SeznamZmen.Count

                If .ShowDialog(Me) = DialogResult.OK Then

                Else
                    Exit Sub
                End If
                tiffcompression = .TiffCompression1.TIFFcompression
            End With
        End If

        Dim logmessage As String = ""
        Dim logmsg As Metadata.Log
        Dim rootNode As TreeNode = Nothing
        TabControl1.SelectedTab = tab_log
        SFP = New SavingFilesProgress()
        ' The bar counts files, not tags, so Maximum equals the list size and it advances by one
        ' per file, even when that file failed.
        With pb
            .Minimum = 0
            .Maximum = filelist.Items.Count
            .Step = 1
            .Value = 0
        End With
        ' Template node with image indices 4 and 5. It is cloned per file so that each file gets
        ' its own tag-result branch.
        ChildNodeLog = New TreeNode("Tags", 4, 5)
        RenameFile = New RenamePatternClass(MDXML)
        My.Application.DoEvents()
        For Each SoubcurrentFileName As ComboboxItem_ex In filelist.Items
            Try
                ' The OK and error counters are reset per file, so the summary on each Tags node
                ' covers only that file.
                pocetOK = 0
                pocetChyb = 0
                ChildNode = Nothing
                ' Shows position, total and path, e.g. "3/10 - <path>" while the third of ten
                ' files is processed, since pb.Value still holds the count of finished files.
                StatusBar.Text = String.Format("{0}/{1} - {2}", pb.Value + 1, filelist.Items.Count, SoubcurrentFileName.Hodnota)
                rootNode = tv.Nodes.Add(Path.GetFileName(SoubcurrentFileName.Hodnota))
                rootNode.ImageIndex = 0


                ' Only advanced mode derives a new name from the FDO_rename_mask setting; basic
                ' mode passes an empty name to the writer.
                If My.Settings.AdvancedMode = True Then
                    novenazevsouboru = RenameFile.GetRenamedFilename(My.Settings.FDO_rename_mask, SoubcurrentFileName.Hodnota)
                Else
                    novenazevsouboru = ""
                End If

                MetaEditor = New Metadata(SoubcurrentFileName.Hodnota, MDXML.GetMetadataDatatable)

                MetaEditor.ReadAllMetadata()
                ChildNode = CType(ChildNodeLog.Clone(), TreeNode)
                rootNode.Nodes.Add(ChildNode)

                ' ZapsatBezRekomprese applies the shared SeznamZmen to this file and yields Log
                ' entries. Only non-save entries are counted, and only a result of exactly "OK"
                ' counts as success; any other text counts as an error.
                For Each logmsg In MetaEditor.ZapsatBezRekomprese(funkce.SeznamZmen, False, "", novenazevsouboru, tiffcompression)
                    With logmsg
                        If .isSaveAction Then
                            rootNode.Nodes.Add(New TreeNode(logmsg.operace & ": " & logmsg.vysledek, 6, 6))
                        Else
                            ChildNode.Nodes.Add(New TreeNode(logmsg.operace & ": " & logmsg.vysledek, logmsg.ikona, logmsg.ikona))
                            If logmsg.vysledek = "OK" Then
                                pocetOK += 1
                            Else
                                pocetChyb += 1
                            End If
                        End If
                    End With
                Next


            Catch ex As Exception
                rootNode.Nodes.Add(MDXML.Get_MessagesByID(31, ""))
            End Try
            rootNode.Expand()
            If ChildNode IsNot Nothing Then
                ' Appends the per-file totals to the Tags node text through format message 176,
                ' then collapses the node so the log opens at file level.
                ChildNode.Text &= String.Format(MDXML.Get_MessagesByID(176, ""), pocetOK, pocetChyb)
                ChildNode.Collapse()
            End If
            rootNode = Nothing
            pb.Value += 1

        Next

        pb.Value = 0
        TabControl1.SelectedTab = tab_log

        ' The queue is cleared only after all files are processed, so every file receives the same
        ' set of changes.
        funkce.SeznamZmen.Clear()
        ZobrazitZmeny()
        Zmeny()

        NacteniDat(funkce.GetCurrentFileName)
    End Sub
    ''' <summary>
    ''' Same actions as ToolStripButton9_Click; this handler has no Handles clause, so it runs only
    ''' if attached elsewhere.
    ''' </summary>
    Private Sub ToolStripButton9_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearFileList(False)
        SeznamFotekUpdate()

    End Sub

    ''' <summary>
    ''' Opening files can change the list, so the photo list and menu states are resynced right
    ''' after.
    ''' </summary>
    Private Sub ToolStripButton5_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, ToolStripButton5.Click
        OtevritSoubor("")
        SeznamFotekUpdate()
    End Sub

    ''' <summary>
    ''' Shows the map URL in the embedded browser tab. When GetPosition returns an empty string,
    ''' that empty string is still passed to Navigate.
    ''' </summary>
    Private Sub ShowInApplicationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowInApplicationToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(GetPosition)
    End Sub

    ''' <summary>
    ''' Launches the URL with the shell's default handler, and only when GetPosition produced one.
    ''' </summary>
    Private Sub ShowInBrowserToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowInBrowserToolStripMenuItem.Click
        Dim url As String = GetPosition()
        If url <> "" Then System.Diagnostics.Process.Start(url)
    End Sub

    ''' <summary>
    ''' Fills the GoogleMapsURL format from settings with {0} latitude ref, {1} latitude, {2}
    ''' longitude ref, {3} longitude and {4} the UI two-letter language code, such as "cs".
    ''' Coordinates are printed with en-US so the decimal separator is always a dot: 50.08 stays
    ''' "50.08" rather than "50,08" under a comma culture. Returns an empty string when MData has no
    ''' GPS block or any step throws, and the exception text goes to the status bar.
    ''' </summary>
    Private Function GetPosition() As String
        Dim lat As String = ""
        Dim lon As String = ""
        Dim Latitude As Double
        Dim Longitude As Double
        Dim language As String = ""
        Dim GPSinfo As New Metadata.GPS
        Dim returnValue As String
        Dim geolocURL As String = ""
        Dim c As CultureInfo = Nothing


        Try
            language = CultureInfo.CurrentCulture.TwoLetterISOLanguageName()
            GPSinfo = Metadata.GPSinfo(MData)
            If IsNothing(GPSinfo) Then
                returnValue = ""
            Else
                c = New CultureInfo("en-US")
                geolocURL = String.Format(My.Settings.GoogleMapsURL, GPSinfo.GPSLatitudeRef,
                                       GPSinfo.GPSLatitude.ToString(c),
                                       GPSinfo.GPSLongitudeRef, GPSinfo.GPSLongitude.ToString(c),
                                       language)

                returnValue = geolocURL
            End If

        Catch ex As Exception
            StatusBar.Text = ex.Message
            returnValue = ""
        End Try


        Return returnValue

    End Function

    ''' <summary>
    ''' Writes a KML file for the current photo's GPS data, titled with the product name and file
    ''' name, and opens it with whatever program the shell associates with that file type. Errors
    ''' only reach the status bar.
    ''' </summary>
    Private Sub FindInGoogleEarthToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindInGoogleEarthToolStripMenuItem.Click
        Dim GE As New GoogleEarth
        Dim currentGPSinfo As New Metadata.GPS
        Dim kmlFile As String = ""

        Try
            currentGPSinfo = Metadata.GPSinfo(MData)
            kmlFile = GE.GetKMLFile(currentGPSinfo, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)
            System.Diagnostics.Process.Start(kmlFile)
            StatusBar.Text = ""
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Same navigation as ShowInApplication, triggered from the split button's main part.
    ''' </summary>
    Private Sub ToolStripSplitButton5_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton5.ButtonClick
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(GetPosition)

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem1.Click
        funkce.Options()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        SysInfo()
    End Sub

    ''' <summary>
    ''' Deletes files in the user temp folder whose names start with the product name. Files that
    ''' cannot be deleted are skipped one by one, and a failure to list the folder is swallowed as
    ''' well.
    ''' </summary>
    Private Sub CleanUp()
        Dim UserTempFolder As String = ""


        Try
            ' GetTempPath gives the user's temp folder.
            UserTempFolder = Path.GetTempPath

            For Each tempFile As String In Directory.GetFiles(UserTempFolder, My.Application.Info.ProductName & "*")
                Try
                    File.Delete(tempFile)
                Catch ex As Exception
                    'můžu mazat pouze soubory, které nikdo nepoužívá, takže nedělám nic
                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clicking the preview with no photos loaded shows the product home page in the browser tab
    ''' instead of an empty large preview.
    ''' </summary>
    Private Sub nahled_Click(sender As System.Object, e As System.EventArgs) Handles nahled.Click
        If filelist.Items.Count = 0 Then
            TabControl1.SelectedTab = tab_browser
            wb.Navigate(My.Settings.ProductHomePageNoMenu)
        Else
            VelkyNahled()
        End If

    End Sub

    Private Sub ExportimportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportimportToolStripMenuItem.Click
        EIDialog()
    End Sub

    Private Sub AddANewToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        AddTag()
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        RemoveTag()
    End Sub

    Private Sub ExportToGoogleKMLToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToGoogleKMLToolStripMenuItem.Click
        ExportGPS()
    End Sub

    Private Sub ImportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        ImportGPS()
    End Sub

    ''' <summary>
    ''' Asks for a target path, builds a KML or KMZ in a temporary location chosen by the extension,
    ''' copies it over the target (overwriting it) and deletes the temporary copy. For any other
    ''' extension kmlFile stays empty, so File.Copy throws and the message lands in the status bar.
    ''' </summary>
    Private Sub ExportGPS()
        Dim GE As New GoogleEarth
        Dim currentGPSinfo As New Metadata.GPS
        Dim kmlFile As String = ""
        Dim sf As New SaveFileDialog

        Try

            With sf
                .Filter = MDXML.Get_MessagesByID(60, "")
                If .ShowDialog = DialogResult.OK Then
                Else
                    Exit Sub
                End If
                currentGPSinfo = Metadata.GPSinfo(MData)

                Select Case IO.Path.GetExtension(.FileName).ToLower()
                    Case (".kml")
                        kmlFile = GE.GetKMLFile(currentGPSinfo, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)

                    Case (".kmz")
                        kmlFile = GE.GetKMZFile(currentGPSinfo, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)

                End Select

                System.IO.File.Copy(kmlFile, sf.FileName, True)
                System.IO.File.Delete(kmlFile)

                StatusBar.Text = MDXML.Get_MessagesByID(13, "") & " " & sf.FileName
            End With
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Reads GPS data from a chosen KML/KMZ file and queues six EXIF GPS tags: altitude and its
    ''' ref, latitude and its ref, longitude and its ref. Each is queued through Add2PopisZmen with
    ''' no old value. Nothing is written to any photo here; the values wait for SaveChanges.
    ''' </summary>
    Private Sub ImportGPS()
        Dim [of] As New OpenFileDialog()
        Dim GE As New GoogleEarth
        Dim currentGPSinfo As New Metadata.GPS
        Dim tagToEdit As MDXMLclass.metadataRow = Nothing
        Dim NewData As Metadata
        Dim hodnota As Object = Nothing
        Dim exportFileName As String = ""


        Try
            With [of]
                .Filter = MDXML.Get_MessagesByID(60, "")
                If .ShowDialog = DialogResult.OK Then
                Else
                    Exit Sub
                End If
                currentGPSinfo = GE.GetGPSinfoFromFile([of].FileName())
                If currentGPSinfo.Equals(Nothing) Then
                    Exit Sub
                End If
                ' A Metadata object built over the chosen file serves as the lookup for each GPS
                ' tag's definition row by class and tag name.
                NewData = New Metadata([of].FileName, MDXML.GetMetadataDatatable)
                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSAltitude"))
                ' Altitude is stored as a rational, so the double is converted first. Latitude and
                ' longitude go through GetGPSObject, while the ref values are queued unchanged.
                hodnota = Metadata.GetRationalFromDouble(currentGPSinfo.GPSAltitude)
                Add2PopisZmen(tagToEdit, Nothing, hodnota, Nothing)

                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSAltitudeRef"))
                Add2PopisZmen(tagToEdit, Nothing, currentGPSinfo.GPSAltitudeRef, Nothing)

                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSLatitude"))
                hodnota = Metadata.GetGPSObject(currentGPSinfo.GPSLatitude)
                Add2PopisZmen(tagToEdit, Nothing, hodnota, Nothing)

                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSLatitudeRef"))
                Add2PopisZmen(tagToEdit, Nothing, currentGPSinfo.GPSLatitudeRef, Nothing)

                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSLongitude"))
                hodnota = Metadata.GetGPSObject(currentGPSinfo.GPSLongitude)
                Add2PopisZmen(tagToEdit, Nothing, hodnota, Nothing)

                tagToEdit = NewData.GetDataByName(Metadata.GetClassAndTagName("EXIF.GPSInfo.GPSLongitudeRef"))
                Add2PopisZmen(tagToEdit, Nothing, currentGPSinfo.GPSLongitudeRef, Nothing)
                StatusBar.Text = MDXML.Get_MessagesByID(62, "")
            End With


        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try


    End Sub

    ''' <summary>
    ''' Queues one change for the tag in MDR, keyed by its tag id. If TagVSeznamuZmen finds an entry
    ''' with that id, that entry is replaced, so a tag never appears twice through this path. When
    ''' the lookup returns -1, the change is appended. Any failure, such as a Nothing MDR, shows in
    ''' the status bar, and the UI is not refreshed.
    ''' </summary>
    Private Sub Add2PopisZmen(MDR As MDXMLclass.metadataRow, ValueOld As Object, ValueNew As Object, Optional AdvFeat As String = Nothing)
        Dim tmpPopisZmenCollection As PopisZmen = Nothing
        Dim existuje_v_kolekci As Integer = 0


        Try
            With MDR

                tmpPopisZmenCollection = New PopisZmen(.Tag, .TagClass & "." & .TagName, .TagType, ValueOld, ValueNew, AdvFeat)
                existuje_v_kolekci = funkce.TagVSeznamuZmen(.Tag)

            End With
            If existuje_v_kolekci = -1 Then
                funkce.SeznamZmen.Add(tmpPopisZmenCollection)
            Else
                funkce.SeznamZmen.Item(existuje_v_kolekci) = tmpPopisZmenCollection

            End If
            ZobrazitZmeny()
            Zmeny()


        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try
    End Sub

    Private Sub af_btn_Click(sender As System.Object, e As System.EventArgs) Handles af_btn.Click
        OpenAdvancedFeatures()
    End Sub

    ''' <summary>
    ''' Returns the editor control for the current edit mode. Date, text, rational, GPS, comment and
    ''' byte modes all yield MyControlsCombobox.EditControl, and any other mode yields Nothing.
    ''' </summary>
    Private Function GetActualControl() As Control
        Dim tmp As Control = Nothing

        Select Case MyControlsCombobox.EditMode

            Case (OvladaciPrvky.EditovaciMod.DatumEdit)
                tmp = MyControlsCombobox.EditControl

            Case OvladaciPrvky.EditovaciMod.TextEdit, _
                OvladaciPrvky.EditovaciMod.RationalEdit, _
                OvladaciPrvky.EditovaciMod.GPSedit, _
                OvladaciPrvky.EditovaciMod.CommentEdit

                tmp = MyControlsCombobox.EditControl

            Case (OvladaciPrvky.EditovaciMod.ByteEdit)
                tmp = MyControlsCombobox.EditControl

        End Select

        Return tmp

    End Function

    ''' <summary>
    ''' Opens the advanced-features dialog for the tag selected in GroupedComboBox1, seeded with its
    ''' current mask and, in date or text mode, its current value. The date is seeded in the
    ''' "yyyy:MM:dd HH:mm:ss" form. On OK the new mask is stored back into the selected item. A
    ''' change with identical old and new values but the new mask is then queued, replacing any
    ''' entry for the same tag. Exceptions are swallowed silently.
    ''' </summary>
    Private Sub OpenAdvancedFeatures()
        Dim af_frm As New OpenAdvancedFeatures

        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub

        Dim indexZmen As Integer
        Dim lbi As ItemData = Nothing
        lbi = CType(GroupedComboBox1.SelectedItem, ItemData)
        Dim mdr As Metadata.MD_row
        Dim pz As EXIFeditor.PopisZmen
        Dim mdr_new As Metadata.MD_row = lbi.METAROW

        pz = Nothing
        indexZmen = 0
        mdr = CType(GroupedComboBox1.SelectedItem, ItemData).METAROW

        Try
            With af_frm
                .Maska = mdr.AdvancedFeatures 'ulozi si stavajici DataHexString
                Select Case MyControlsCombobox.EditMode
                    Case OvladaciPrvky.EditovaciMod.DatumEdit
                        .Mode = Global.EXIFeditor.OpenAdvancedFeatures.Rezimy.Datum
                        .Hodnota = DirectCast(MyControlsCombobox.EditControl, edit_date).Value.ToString("yyyy:MM:dd HH:mm:ss") 'ulozi si puvodni hodnotu toho data neniho datumu
                    Case OvladaciPrvky.EditovaciMod.TextEdit
                        .Mode = Global.EXIFeditor.OpenAdvancedFeatures.Rezimy.Text
                        .Hodnota = DirectCast(MyControlsCombobox.EditControl, edit_tb).Value
                End Select

                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    mdr_new.AdvancedFeatures = af_frm.Hodnota   'ulozi zmeneny advanced features data

                    lbi.METAROW = mdr_new
                    GroupedComboBox1.SelectedItem = lbi 'updatuje vybranu polozku v ListBoxu v sekci EXIF

                    ' Old and new value are the same here because only the advanced-feature data
                    ' changes, not the tag value itself.
                    pz = New EXIFeditor.PopisZmen(mdr_new.Tag, _
                                                mdr_new.TagClass & "." & mdr_new.Name, _
                                                mdr_new.Type, _
                                                mdr_new.Value, _
                                                mdr_new.Value, _
                                                mdr_new.AdvancedFeatures)


                    indexZmen = funkce.TagVSeznamuZmen(mdr_new.Tag)

                    If indexZmen = -1 Then
                        'Tag neni ve seznamu zmen, tzn. nebyl nikdy zmenen, prida se do listu
                        funkce.SeznamZmen.Add(pz)
                    Else
                        'Tag je ve seznamu, takze se prepise jeho hodnota
                        funkce.SeznamZmen.Item(indexZmen) = pz
                    End If

                    ' Advanced mode only refreshes the queue display; basic mode writes all queued
                    ' changes to every listed file immediately.
                    If My.Settings.AdvancedMode = True Then
                        'zobrazeni zmen
                        Me.ZobrazitZmeny()
                        Me.Zmeny()
                    Else
                        SaveChanges()
                    End If

                    AdvFeatures_RefreshDesign(True) 'always go to advanced mode, when AF is OK

                End If

            End With

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' When advanced features are on, the plain editor is disabled so the value cannot be edited
    ''' alongside the mask, and the PictureBox2 indicator is shown. When GetActualControl returns
    ''' Nothing, only the indicator changes.
    ''' </summary>
    Private Sub AdvFeatures_RefreshDesign(ByVal AF_is_ON As Boolean)

        'handle advanced features icons, when specific tag is selected, ON or OFF
        Dim c As Control = Me.GetActualControl

        If Not c Is Nothing Then Me.GetActualControl.Enabled = Not AF_is_ON

        Me.PictureBox2.Visible = AF_is_ON

    End Sub

#Region "Importovani Tagu z jinych fotek"
    ''' <summary>
    ''' Lets the user pick tags from other listed photos with the current file preselected as the
    ''' source. Every selected row becomes a change with no old value, appended straight to
    ''' SeznamZmen without the existing-tag lookup that Add2PopisZmen performs. If the dialog
    ''' returns no tags, only the display refresh happens.
    ''' </summary>
    Private Sub ImportEXIF()

        Dim frm As New ImportExifTagu
        Dim SourceFiles As New ArrayList
        Dim Tagy_array As Hashtable = New Hashtable
        Dim pz As EXIFeditor.PopisZmen = Nothing

        For Each i As ComboboxItem_ex In filelist.Items
            SourceFiles.Add(i.Hodnota)
        Next

        With frm
            .SelectedExifFilename = funkce.GetCurrentFileName
            .ExifFiles = SourceFiles
            .ShowDialog(Me)

            'Data do listu Zmen 
            Tagy_array = .SelectedTags
        End With


        For Each md_row As Metadata.MD_row In Tagy_array.Values
            pz = New EXIFeditor.PopisZmen(md_row.Tag, _
                                            md_row.TagClass & "." & md_row.Name, _
                                            md_row.Type, _
                                            Nothing, _
                                            md_row.Value, _
                                            md_row.AdvancedFeatures)
            funkce.SeznamZmen.Add(pz)
            pz = Nothing
        Next

        'refresh IU
        Me.ZobrazitZmeny()
        Me.Zmeny()

    End Sub
#End Region

    ''' <summary>
    ''' Fills the Changes dialog with one row per queued change, with the PopisZmen object in each
    ''' row's Tag. Icon 0 marks a normal change, 1 a change with no old value and 2 one with no new
    ''' value; when both are Nothing the later check wins and icon 2 is used. After the dialog
    ''' closes, the queue list is cleared and rebuilt, since the dialog gets the same SeznamZmen and
    ''' may alter it.
    ''' </summary>
    Private Sub ToolStripButton11_Click(sender As System.Object, e As System.EventArgs) Handles OpenChangesBtn.Click, OpenToolStripMenuItem1.Click
        If filelist.Items.Count = 0 Then Exit Sub
        Dim frm As New Changes
        Dim popis As PopisZmen
        Dim item As ListViewItem
        Dim imgIdx As Integer = 0

        frm.SeznamZmenProp = funkce.SeznamZmen
        With frm
            .ListView1.Items.Clear()
            imgIdx = 0

            For Each popis In funkce.SeznamZmen
                If popis.StaraHodnota Is Nothing Then imgIdx = 1
                If popis.NovaHodnota Is Nothing Then imgIdx = 2
                item = .ListView1.Items.Add("", imgIdx)
                item.SubItems.Add(popis.Tag)
                item.SubItems.Add(popis.Nazev)
                item.SubItems.Add(popis.Type)
                item.SubItems.Add(Metadata.GetStringValue(popis.StaraHodnota, popis.Type))
                item.SubItems.Add(Metadata.GetStringValue(popis.NovaHodnota, popis.Type))
                If popis.AdvancedFeature Is Nothing Then
                    item.SubItems.Add("")
                Else
                    item.SubItems.Add(popis.AdvancedFeature)
                End If

                item.Tag = popis
                imgIdx = 0
            Next
            .Text = String.Format(MDXML.Get_MessagesByID(41, ""), funkce.SeznamZmen.Count)
            .ShowDialog(Me)
            queue_list_xp.Items.Clear()
            ZobrazitZmeny()
            Zmeny()

        End With
    End Sub

    ''' <summary>
    ''' Both modes queue the edited value; basic mode then saves immediately to every listed file.
    ''' </summary>
    Private Sub Add2QueueBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add2QueueBtn.Click
        If My.Settings.AdvancedMode = True Then
            Add2ChangesQueue()
        Else
            Add2ChangesQueue()
            SaveChanges()
        End If

    End Sub

    Private Sub CreditsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreditsToolStripMenuItem.Click
        Dim crd As New Credits

        crd.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the wizard non-modally in metadata-removal mode.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim w As New RemoveTagsWizard

        w.Rezim = RemoveTagsWizard.MujRezim.RemoveMetadata
        w.Show()

    End Sub

    ''' <summary>
    ''' The same wizard, non-modal, in thumbnail-export mode.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Dim w As New RemoveTagsWizard

        w.Rezim = RemoveTagsWizard.MujRezim.ExportThumbs
        w.Show()

    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        CopyMetadataBetween2Photos()
    End Sub

    Private Sub CopyMetadataBetween2Photos()
        Dim frm As New CopyMetadata
        frm.ShowDialog(Me)

    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem8.Click
        GPSwrite()
    End Sub

    Private Sub GPSwrite()
        Dim frm As New geotagger

        frm.Show()
    End Sub

    ''' <summary>
    ''' Selecting a queued change selects the matching tag in GroupedComboBox1. FindString matches
    ''' by text prefix, and an empty selection throws on SelectedItems(0) and is ignored. Remove is
    ''' enabled only with photos loaded and exactly one queued change selected.
    ''' </summary>
    Private Sub queue_list_xp_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles queue_list_xp.SelectedIndexChanged
        Dim i As Integer = 0

        Try
            i = GroupedComboBox1.FindString(queue_list_xp.SelectedItems(0).Text)
            GroupedComboBox1.SelectedIndex = i
        Catch ex As Exception
        End Try

        RemoveToolStripMenuItem2.Enabled = filelist.Items.Count > 0 And queue_list_xp.SelectedItems.Count = 1
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub WebSiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WebSiteToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(My.Settings.Homepage)
    End Sub

    Private Sub SupportForumToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SupportForumToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(My.Settings.SupportForum)
    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        wb.GoBack()
    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        wb.GoForward()
    End Sub

    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        wb.Stop()
    End Sub

    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        wb.Refresh()
    End Sub

    Private Sub ToolStripButton14_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton14.Click
        If nahled.Image Is Nothing Then Exit Sub
        VelkyNahled()
    End Sub

    ''' <summary>
    ''' Rotates only the in-memory preview bitmap by 270 degrees (a quarter turn counterclockwise);
    ''' the photo file and its orientation tag are not touched.
    ''' </summary>
    Private Sub ToolStripButton15_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton15.Click
        If nahled.Image Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        With nahled
            .Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            .Refresh()
        End With
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Quarter turn clockwise of the preview bitmap only, like the opposite rotate button.
    ''' </summary>
    Private Sub ToolStripButton16_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton16.Click
        If nahled.Image Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        With nahled
            .Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            .Refresh()
        End With
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Switches the preview to actual size inside a scrolling panel and turns on drag panning in
    ''' nahled_MouseMove.
    ''' </summary>
    Private Sub ToolStripButton18_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton18.Click
        preview_panel.AutoScroll = True
        nahled.Dock = DockStyle.None
        nahled.SizeMode = PictureBoxSizeMode.AutoSize
        PovolitPosunNahledu = True

    End Sub

    ''' <summary>
    ''' Returns to fit-to-panel zoom and turns panning off, so mouse drags no longer scroll.
    ''' </summary>
    Private Sub ToolStripButton17_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton17.Click
        preview_panel.AutoScroll = False
        nahled.Dock = DockStyle.Fill
        nahled.SizeMode = PictureBoxSizeMode.Zoom
        PovolitPosunNahledu = False

    End Sub

    ''' <summary>
    ''' Pans by the drag distance from the MouseDown point. AutoScrollPosition reads back negative
    ''' offsets but is set with positive ones, hence the subtraction. E.g. with the panel scrolled
    ''' 100 px (read as -100), pressing at x=50 and moving to x=30 sets 20 - (-100) = 120, scrolling
    ''' 20 px further.
    ''' </summary>
    Private Sub nahled_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles nahled.MouseMove
        If e.Button = MouseButtons.Left And PovolitPosunNahledu Then
            Dim deltaX As Integer = m_PanStartPoint.X - e.X
            Dim deltaY As Integer = m_PanStartPoint.Y - e.Y
            preview_panel.AutoScrollPosition = New Point((deltaX - preview_panel.AutoScrollPosition.X), (deltaY - preview_panel.AutoScrollPosition.Y))
        End If
    End Sub

    Private Sub nahled_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles nahled.MouseDown
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Saves the log tree as text: a header line with the product name and the current date and
    ''' time, then every node in depth-first order with one tab per nesting level. An existing file
    ''' is overwritten, since append is False.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton8.Click
        Dim sf As New SaveFileDialog
        Dim zprava As String
        Dim rtv As TreeNode

        With sf
            .DefaultExt = ".txt"
            .Filter = MDXML.Get_MessagesByID(54, "")
            .AddExtension = True
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
        End With

        zprava = My.Application.Info.ProductName & " log, " & Now.ToShortDateString & " " & Now.ToShortTimeString & vbCrLf & vbCrLf

        For Each rtv In tv.Nodes
            zprava &= MakeTxtFromTreeView(rtv, 0)
        Next

        My.Computer.FileSystem.WriteAllText(sf.FileName, zprava, False)
        StatusBar.Text = MDXML.Get_MessagesByID(13, "") & " " & sf.FileName
    End Sub

    ''' <summary>
    ''' Recursively flattens a node and its descendants, parent before children. For a root with one
    ''' child holding one grandchild, the text is "root", TAB "child", TAB TAB "grandchild", each
    ''' followed by CRLF.
    ''' </summary>
    Private Function MakeTxtFromTreeView(ByRef rtvn As TreeNode, tabs As Integer) As String
        Dim ChildNode As TreeNode
        Dim tmpstring As String = ""

        tmpstring &= tabulatory(tabs) & rtvn.Text & vbCrLf
        If rtvn.Nodes.Count > 0 Then
            For Each ChildNode In rtvn.Nodes
                tmpstring &= MakeTxtFromTreeView(ChildNode, tabs + 1)
            Next

        End If
        Return tmpstring
    End Function

    ''' <summary>
    ''' Returns tabs tab characters. Zero or a negative count gives an empty string because the loop
    ''' body never runs.
    ''' </summary>
    Private Function tabulatory(tabs As Integer) As String
        Dim tmpstring As String = ""
        Dim i As Integer

        For i = 1 To tabs
            tmpstring &= vbTab
        Next

        Return tmpstring
    End Function

    ''' <summary>
    ''' Toggles Expando3 between heights 390 and 180, hiding GroupBox1 when collapsed. The check
    ''' uses the current height, so any height other than exactly 390 takes the expand branch.
    ''' </summary>
    Private Sub ToolStripButton11_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripButton11.Click
        With Expando3
            If .Size.Height = 390 Then
                .ExpandedHeight = 180
                GroupBox1.Visible = False
                ToolStripButton11.Text = ">>"
            Else
                .ExpandedHeight = 390
                GroupBox1.Visible = True
                ToolStripButton11.Text = "<<"
            End If

        End With
    End Sub
End Class
