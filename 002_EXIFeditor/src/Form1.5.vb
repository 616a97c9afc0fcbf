' Form event handlers and helpers that queue metadata edits for the loaded images and write them
' into every file in the list, with progress and a per-file result tree in the log tab. Edits go
' through Add2PopisZmen into funkce.SeznamZmen, with at most one entry per tag. SaveChanges
' applies that shared list to each path in filelist and then clears it. Other handlers show the
' current photo's GPS position in the embedded browser, an external browser or a KML viewer,
' export or import GPS data as KML/KMZ, and open the change-list dialog. After any change to
' filelist, SeznamFotekUpdate must run so that funkce.SeznamFotek matches it.
Imports System.IO
Imports EXIFeditor.EXIFeditor
Imports System.Drawing.Imaging
Imports System.Globalization


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Editor controls for the current tag; GetActualControl returns one of these three according
    ''' to editMode.
    ''' </summary>
    Dim editControl_tb As TextBox
    Dim editControl_dtp As DateTimePicker
    ''' <summary>
    ''' This button's Tag holds the raw value being edited, and its Text shows that value formatted
    ''' by Metadata.getByteString.
    ''' </summary>
    Dim editControl_btn As Glass.GlassButton

    Private Sub Add2QueueBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Add2QueueBtn.Click

        ' Advanced mode only queues the edit. Otherwise the edit is queued and then written at
        ' once to every file in filelist through SaveChanges.
        If My.Settings.AdvancedMode = True Then
            Me.Add2ChangesQueue()
        Else
            Me.Add2ChangesQueue()
            Me.SaveChanges()

        End If
    End Sub

    Private Sub CreditsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditsToolStripMenuItem.Click
        Dim credits_frm As New Credits
        credits_frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' sender is used late-bound, so it must expose Text and ReadOnly, and the CType below also
    ''' requires it to be a TextBox. Any text starting with "&lt;&lt;$" locks the box. The
    ''' LemonChiffon background marks the box as touched.
    ''' </summary>
    Private Sub TextValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Text.StartsWith("<<$") Then
            sender.ReadOnly = True
        Else
            sender.ReadOnly = False
        End If
        CType(sender, TextBox).BackColor = Color.LemonChiffon
    End Sub

    Private Sub editControl_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'handles button
        ' The dialog works on the value kept in editControl_btn.Tag. It is written back only on
        ' OK, and Finally disposes the dialog even when an exception goes to the status bar.
        Dim ByteEditor_frmn As New ByteEditor
        Try
            With ByteEditor_frmn
                .Value = editControl_btn.Tag
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    editControl_btn.Tag = .Value
                    editControl_btn.Text = Metadata.getByteString(.Value)
                End If
            End With

        Catch ex As Exception
            StatusBar.Text = ex.Message
        Finally
            ByteEditor_frmn.Dispose()
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.OtevritSoubor("")
        SeznamFotekUpdate()
    End Sub

    Private Sub GlassButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'smaze seznam zmen 
        funkce.SeznamZmen.Clear()

        'prekresli ikonky a nacte data znovu
        Me.Zmeny()
        Me.NacteniDat(funkce.GetCurrentFileName)

    End Sub

    ''' <summary>
    ''' Rebuilds funkce.SeznamFotek from scratch from the Hodnota of each filelist item, so the list
    ''' mirrors the GUI exactly. Message 65 is then formatted with the resulting count.
    ''' </summary>
    Friend Sub SeznamFotekUpdate()
        Dim tmp As ComboboxItem_ex

        'smaze seznam fotek 
        funkce.SeznamFotek.Clear()

        'skopiruje data z GUI do interniho listu
        For Each tmp In filelist.Items
            funkce.SeznamFotek.Add(tmp.Hodnota)
        Next

        Try

        Catch ex As Exception

        End Try

        Me.Label6.Text = String.Format(funkce.MDXML.Get_MessagesByID(65, ""), funkce.SeznamFotek.Count)
    End Sub


    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click, RemoveToolStripMenuItem1.Click
        Me.ClearFileList(False)
        SeznamFotekUpdate()
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click, RemoveALLFromListToolStripMenuItem.Click
        Me.ClearFileList(True)
        SeznamFotekUpdate()
    End Sub

    ''' <summary>
    ''' Undo discards every queued change without touching any file. It then redraws the queue and
    ''' reloads the current file, so the edit controls show the values stored on disk again.
    ''' </summary>
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click, ToolStripButton13.Click
        'smaze seznam zmen 
        funkce.SeznamZmen.Clear()

        'prekresli ikonky a nacte data znovu
        Me.ZobrazitZmeny()
        Me.Zmeny()
        Me.NacteniDat(funkce.GetCurrentFileName)

    End Sub


    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommitChangesToolStripMenuItem.Click, Commit_btn.Click
        Me.SaveChanges()
    End Sub

    ''' <summary>
    ''' Writes funkce.SeznamZmen into every file in filelist and logs each result under a node per
    ''' file in tv. It reads filelist.Items(0) up front, so the list must not be empty when it is
    ''' called. The change list is cleared at the end whether individual files succeeded or not.
    ''' </summary>
    Private Sub SaveChanges()
        'ulozi zmeny zadene v listu zmen do souboru

        Dim fileSaveResult As Metadata.Log
        Dim FDO_frmn As New FileDateOptions

        Dim md As Metadata
        Dim NewNode As TreeNode
        Dim tags_node As TreeNode
        Dim globalni_node As TreeNode
        Dim pocet_zapsano As Integer
        Dim pocet_nezapsano As Integer

        Dim first_item As ComboboxItem_ex = CType(filelist.Items(0), ComboboxItem_ex)
        Dim PSP_frmn As SavingFilesProgress = Nothing
        Dim rp As String = ""
        Dim rpc As RenamePatternClass = Nothing
        md = Nothing
        tags_node = Nothing
        globalni_node = Nothing
        pocet_zapsano = 0
        pocet_nezapsano = 0

        ' Simple mode keeps TiffCompressOption.None and an empty rename pattern. Only advanced
        ' mode takes both from the FileDateOptions dialog and the rename mask setting.
        Dim rec_tiff_comp As System.Windows.Media.Imaging.TiffCompressOption = Windows.Media.Imaging.TiffCompressOption.None

        If My.Settings.AdvancedMode = True Then

            With FDO_frmn
                .PocetSouboru = filelist.Items.Count
                .PocetZmen = funkce.SeznamZmen.Count

                ' Cancelling the options dialog leaves before any file, progress bar or tree node
                ' is touched, and the queued changes are kept.
                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub        'konci, pokud user nepotvrdil zmeny v okne FileDateOptions
                End If

                rec_tiff_comp = .TiffCompression1.TIFFcompression

            End With
        End If

        Dim Novy_datum As String = ""
        NewNode = Nothing

        'prochazi vsechny soubory v Comboboxu a aplikuje na ne ulozeny list zmen
        TabControl1.SelectedTab = tab_log
        PSP_frmn = New SavingFilesProgress

        'Progress Bar
        With pb
            .Minimum = 0
            .Maximum = filelist.Items.Count
            .Step = 1
            .Value = 0
        End With

        ' Template "Tags" node; each file gets its own Clone of it, so result children never mix
        ' between files.
        tags_node = New TreeNode("Tags", 4, 5)

        rpc = New RenamePatternClass(funkce.MDXML)
        My.Application.DoEvents()

        For Each cfn As ComboboxItem_ex In filelist.Items

            Dim MDXMLc As MDXMLclass.metadataDataTable
            ' Reset for every file, so that if the file fails before its Tags node exists, the
            ' summary step after the Try is skipped instead of updating the previous file's node.
            globalni_node = Nothing

            Try
                ' The counters are per file. With 3 changes of which 1 fails, that file's Tags
                ' node gets message 176 formatted with 2 and 1.
                pocet_zapsano = 0
                pocet_nezapsano = 0

                ' For the third of ten files this shows "3/10 - " followed by its path, because
                ' pb.Value is still 2 at this point.
                StatusBar.Text = String.Format("{0}/{1} - {2}", pb.Value + 1, filelist.Items.Count, cfn.Hodnota)

                'vytvori uzel stromu pro jeden soubor
                NewNode = tv.Nodes.Add(Path.GetFileName(cfn.Hodnota))
                NewNode.ImageIndex = 0

                If My.Settings.AdvancedMode = True Then
                    rp = rpc.GetRenamedFilename(My.Settings.FDO_rename_mask, cfn.Hodnota)
                Else
                    rp = ""
                End If

                MDXMLc = funkce.MDXML.GetMetadataDatatable
                ' Each file is loaded with a fresh metadata table from funkce.MDXML and fully read
                ' before ZapsatBezRekomprese applies the whole change list to it.
                md = New EXIFeditor.Metadata(cfn.Hodnota, MDXMLc) 'nacte fotku
                md.ReadAllMetadata()

                'vytvori node "TAGS"
                globalni_node = CType(tags_node.Clone, TreeNode)
                NewNode.Nodes.Add(globalni_node)

                'pro kazdou zmenu v listu zmen zapise data do souboru
                For Each PodleZapsano As EXIFeditor.Metadata.Log In md.ZapsatBezRekomprese(funkce.SeznamZmen, False, "", rp, rec_tiff_comp)

                    fileSaveResult = PodleZapsano

                    ' Save actions get icon 6 directly under the file node. Every other result
                    ' goes under the Tags node with its own icon, and only a vysledek of exactly
                    ' "OK" counts as written.
                    If fileSaveResult.isSaveAction Then
                        NewNode.Nodes.Add(New TreeNode(fileSaveResult.operace & ": " & fileSaveResult.vysledek, 6, 6))
                    Else
                        globalni_node.Nodes.Add(New TreeNode(fileSaveResult.operace & ": " & fileSaveResult.vysledek, fileSaveResult.ikona, fileSaveResult.ikona))
                        If fileSaveResult.vysledek = "OK" Then
                            pocet_zapsano = pocet_zapsano + 1
                        Else
                            pocet_nezapsano = pocet_nezapsano + 1
                        End If

                    End If

                Next

            Catch ex As Exception
                ' Any exception for one file only adds message 31 to that file's node, and the
                ' loop moves on to the next file.
                NewNode.Nodes.Add(funkce.MDXML.Get_MessagesByID(31, ""))
            End Try

            NewNode.Expand()
            If globalni_node IsNot Nothing Then
                globalni_node.Text &= String.Format(funkce.MDXML.Get_MessagesByID(176, ""), pocet_zapsano, pocet_nezapsano)

                globalni_node.Collapse()
            End If
            NewNode = Nothing
            pb.Value += 1

        Next


        'progress bar nullnuto
        pb.Value = 0

        TabControl1.SelectedTab = tab_log

        'smaze seznam zmen 
        funkce.SeznamZmen.Clear()

        'prekresli ikonky a nacte data znovu
        Me.ZobrazitZmeny()
        Me.Zmeny()
        Me.NacteniDat(funkce.GetCurrentFileName)
    End Sub

    Private Sub ToolStripButton9_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Me.ClearFileList(False)
        SeznamFotekUpdate()

    End Sub

    Private Sub ToolStripButton5_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, ToolStripButton5.Click
        Me.OtevritSoubor("")
        SeznamFotekUpdate()

    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.VelkyNahled()
    End Sub


    Private Sub ShowInApplicationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowInApplicationToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(GetPosition)
    End Sub

    Private Sub ShowInBrowserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowInBrowserToolStripMenuItem.Click
        Dim url As String = GetPosition()
        If url <> "" Then System.Diagnostics.Process.Start(url)
    End Sub

    ''' <summary>
    ''' Builds a map URL from the current photo's GPS data using the GoogleMapsURL format setting.
    ''' Its placeholders are filled with latitude ref, latitude, longitude ref, longitude and the
    ''' two-letter UI language. It returns "" when there is no GPS data or on any error.
    ''' </summary>
    Private Function GetPosition() As String
        Dim output_url As String = ""
        Dim location As String = ""
        Dim Latitude As Double = 0
        Dim LatitudeRef As Double = 0

        Dim Language As String = ""
        Dim gps_info As Metadata.GPS = Nothing
        Dim TEMP_url As String = ""
        Dim li As Globalization.CultureInfo = Nothing
        Try
            Language = System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
            gps_info = Metadata.GPSinfo(MData)

            If IsNothing(gps_info) Then Return ""

            ' en-US formatting keeps a dot as the decimal separator. Under a Czech culture 50.5
            ' would otherwise become "50,5" and break the URL.
            li = New Globalization.CultureInfo("en-US")
            TEMP_url = String.Format(My.Settings.GoogleMapsURL, gps_info.GPSLatitudeRef, gps_info.GPSLatitude.ToString(li), gps_info.GPSLongitudeRef, gps_info.GPSLongitude.ToString(li), Language)
            Return TEMP_url

        Catch ex As Exception
            StatusBar.Text = ex.Message
            Return ""
        End Try

    End Function

    Private Sub FindInGoogleEarthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindInGoogleEarthToolStripMenuItem.Click
        ' The KML file produced for the current photo is opened with Process.Start, so whatever
        ' program the shell associates with .kml shows it.
        Dim ge As GoogleEarth = New GoogleEarth
        Dim gps_info As New Metadata.GPS
        Dim lokace_kml As String = ""

        Try
            gps_info = Metadata.GPSinfo(MData)

            lokace_kml = ge.GetKMLFile(gps_info, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)

            System.Diagnostics.Process.Start(lokace_kml)
            StatusBar.Text = ""

        Catch ex As Exception
            StatusBar.Text = ex.Message

        End Try

    End Sub
    Private Sub ToolStripSplitButton5_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton5.ButtonClick
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(GetPosition)

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem1.Click
        funkce.Options()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        SysInfo()
    End Sub

    ''' <summary>
    ''' Deletes every file in the user's temp folder whose name starts with the product name. A file
    ''' that cannot be deleted is skipped, so one locked file does not stop the rest.
    ''' </summary>
    Private Sub CleanUp()
        Dim tempDIR As String = ""

        Try
            ' GetTempPath gives the user's temp folder.
            tempDIR = Path.GetTempPath

            For Each DeleteFileName As String In Directory.GetFiles(tempDIR, My.Application.Info.ProductName & "*")
                Try
                    File.Delete(DeleteFileName)
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub nahled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nahled.Click

        ' With no files loaded, the preview area shows the product home page in the browser tab
        ' instead of a large preview.
        If filelist.Items.Count = 0 Then
            TabControl1.SelectedTab = tab_browser
            wb.Navigate(My.Settings.ProductHomePageNoMenu)
        Else
            Me.VelkyNahled()
        End If

    End Sub

    Private Sub ExportimportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportimportToolStripMenuItem.Click
        Me.EIDialog()
    End Sub

    Private Sub AddANewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddANewToolStripMenuItem.Click
        Me.AddTag()
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        Me.RemoveTag()
    End Sub

    Private Sub ExportToGoogleKMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToGoogleKMLToolStripMenuItem.Click
        Me.ExportGPS()
    End Sub

    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        Me.ImportGPS()
    End Sub


    Private Sub ExportGPS()
        Dim ge As GoogleEarth = New GoogleEarth
        Dim gps_info As New Metadata.GPS
        Dim lokace_kml As String = ""
        Dim SFD As SaveFileDialog = New SaveFileDialog

        Try
            'save as
            SFD.Filter = funkce.MDXML.Get_MessagesByID(60, "")
            If SFD.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            gps_info = Metadata.GPSinfo(MData)

            ' The chosen extension, compared in lower case, decides between KML and KMZ output.
            ' Any other extension leaves lokace_kml empty, so File.Copy throws and its message
            ' ends up in the status bar.
            Select Case IO.Path.GetExtension(SFD.FileName).ToLower
                Case ".kml"
                    lokace_kml = ge.GetKMLFile(gps_info, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)

                Case ".kmz"
                    lokace_kml = ge.GetKMZFile(gps_info, My.Application.Info.ProductName & ": " & Path.GetFileName(funkce.GetCurrentFileName), MData)

            End Select

            'save file
            System.IO.File.Copy(lokace_kml, SFD.FileName, True)

            'cleanup
            System.IO.File.Delete(lokace_kml)

            StatusBar.Text = funkce.MDXML.Get_MessagesByID(13, "") & " " & SFD.FileName
        Catch ex As Exception
            StatusBar.Text = ex.Message

        End Try

    End Sub

    ''' <summary>
    ''' Reads GPS coordinates from a KML/KMZ file and queues them as six GPS tag changes with no old
    ''' value. Nothing is written to any image until SaveChanges runs.
    ''' </summary>
    Private Sub ImportGPS()
        Dim OFD As OpenFileDialog = New OpenFileDialog
        Dim ge As GoogleEarth = New GoogleEarth
        Dim gps As Metadata.GPS = New Metadata.GPS
        Dim MDR As MDXMLclass.metadataRow = Nothing
        Dim md As Metadata = Nothing
        Dim NewValue As Object = Nothing
        Dim key As String = ""

        Try
            'open file
            OFD.Filter = funkce.MDXML.Get_MessagesByID(60, "")
            If OFD.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            gps = ge.GetGPSinfoFromFile(OFD.FileName)
            If gps.Equals(Nothing) Then Exit Sub

            Dim MDXMLc As MDXMLclass.metadataDataTable
            'get metadata item
            MDXMLc = funkce.MDXML.GetMetadataDatatable
            ' This Metadata object is used only to look up tag rows by name in the metadata table;
            ' ReadAllMetadata is not called.
            md = New EXIFeditor.Metadata(OFD.FileName, MDXMLc)

            'write gps into changes list
            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSAltitude"))
            ' Altitude is stored as a rational and latitude and longitude as GPS objects, while
            ' the reference values are queued exactly as GoogleEarth returned them.
            NewValue = Metadata.GetRationalFromDouble(gps.GPSAltitude)
            Me.Add2PopisZmen(MDR, Nothing, NewValue)

            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSAltitudeRef"))
            Me.Add2PopisZmen(MDR, Nothing, gps.GPSAltitudeRef)

            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSLatitude"))
            NewValue = Metadata.GetGPSObject(gps.GPSLatitude)
            Me.Add2PopisZmen(MDR, Nothing, NewValue)

            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSLatitudeRef"))
            Me.Add2PopisZmen(MDR, Nothing, gps.GPSLatitudeRef)

            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSLongitude"))
            NewValue = Metadata.GetGPSObject(gps.GPSLongitude)
            Me.Add2PopisZmen(MDR, Nothing, NewValue)

            MDR = md.GetDataByName(Metadata.GetClassAndTagName("GPSInfo.GPSLongitudeRef"))
            Me.Add2PopisZmen(MDR, Nothing, gps.GPSLongitudeRef)

            StatusBar.Text = funkce.MDXML.Get_MessagesByID(62, "")

        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Builds a change record from the tag row, naming it "TagClass.TagName". If
    ''' funkce.TagVSeznamuZmen finds the tag already queued, the record replaces the existing entry
    ''' in place, so a tag never appears twice. A null MDR ends in the Catch, and the message goes
    ''' to the status bar.
    ''' </summary>
    Private Sub Add2PopisZmen(ByVal MDR As MDXMLclass.metadataRow, ByVal ValueOld As Object, ByVal ValueNew As Object, Optional ByVal AdvFeat As String = Nothing)

        Dim pz As EXIFeditor.PopisZmen = Nothing
        Dim indexZmen As Integer = 0

        Try
            With MDR
                pz = New EXIFeditor.PopisZmen(.Tag, _
                                                .TagClass & "." & .TagName, _
                                                .TagType, _
                                                ValueOld, _
                                                ValueNew, _
                                                AdvFeat)

                '---ID Tagu ze souboru / ID tagu ze seznamu
                indexZmen = funkce.TagVSeznamuZmen(.Tag)
            End With

            If indexZmen = -1 Then
                'Tag neni ve seznamu zmen, tzn. nebyl nikdy zmenen, prida se do listu
                funkce.SeznamZmen.Add(pz)
            Else
                'Tag je ve seznamu, takze se prepise jeho hodnota
                funkce.SeznamZmen.Item(indexZmen) = pz
            End If

            'zobrazeni zmen
            Me.ZobrazitZmeny()
            Me.Zmeny()
        Catch ex As Exception
            StatusBar.Text = ex.Message

        End Try


    End Sub

    Private Sub af_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles af_btn.Click
        Me.OpenAdvancedFeatures()
    End Sub

    ''' <summary>
    ''' Returns Nothing for any editMode not listed, so callers must handle a missing control.
    ''' </summary>
    Private Function GetActualControl() As Control
        Dim temp_control As Control = Nothing

        Select Case Me.editMode
            Case funkce.EditovaciMod.ByteEdit : temp_control = Me.editControl_btn
            Case funkce.EditovaciMod.DatumEdit : temp_control = Me.editControl_dtp
            Case funkce.EditovaciMod.CommentEdit, funkce.EditovaciMod.GPSedit, funkce.EditovaciMod.RationalEdit, funkce.EditovaciMod.TextEdit
                temp_control = Me.editControl_tb
        End Select

        Return temp_control

    End Function

    ''' <summary>
    ''' Lists each queued change in the Changes dialog, with the PopisZmen object kept in the item's
    ''' Tag. The queue GUI is rebuilt afterwards, because the dialog is given the change list and
    ''' may alter it.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenChangesBtn.Click, OpenToolStripMenuItem1.Click
        'zobraz okno s hotovyma zmenama
        If filelist.Items.Count = 0 Then Exit Sub

        Dim frm As New Changes

        'posle seznam zmen do dialogoveho okna
        frm.SeznamZmenProp = funkce.SeznamZmen

        Dim PZ As EXIFeditor.PopisZmen
        Dim LVI As ListViewItem

        With frm
            .ListView1.Items.Clear()
            Dim del As Integer = 0
            For Each PZ In funkce.SeznamZmen
                ' Icon index 0 marks a change, 1 a missing old value and 2 a missing new value.
                ' The second test runs last, so an item with both values Nothing gets 2, and del
                ' is reset to 0 for the next item.
                If PZ.StaraHodnota Is Nothing Then del = 1
                If PZ.NovaHodnota Is Nothing Then del = 2

                LVI = .ListView1.Items.Add("", del)
                LVI.SubItems.Add(PZ.Tag)
                LVI.SubItems.Add(PZ.Nazev)
                LVI.SubItems.Add(PZ.Type)
                LVI.SubItems.Add(Metadata.GetStringValue(PZ.StaraHodnota, PZ.Type))
                LVI.SubItems.Add(Metadata.GetStringValue(PZ.NovaHodnota, PZ.Type))
                If PZ.AdvancedFeature Is Nothing Then
                    LVI.SubItems.Add("")
                Else
                    LVI.SubItems.Add(PZ.AdvancedFeature)
                End If
                LVI.Tag = PZ
                del = 0
            Next

            'pocet zmen do textu
            .Text = String.Format(funkce.MDXML.Get_MessagesByID(41, ""), funkce.SeznamZmen.Count)

            .ShowDialog(Me)

            'prekresli GUI, tim padem se nahraje menici objekt
            Me.queue_list_xp.Items.Clear()

            Me.ZobrazitZmeny()
            Me.Zmeny()

        End With

    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        SaveOnlyPicture(False)
    End Sub
End Class
