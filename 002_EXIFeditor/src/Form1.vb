' Loads photo files into the file list and edits one metadata tag at a time for the main form.
' Files come either from a semicolon-separated path string or from a multi-select open dialog;
' each new path is added once to filelist and to the recent files, and then one path is selected.
' Choosing a tag in GroupedComboBox1 builds an edit control through MyControlsCombobox, filled
' with any value already queued for that tag in SeznamZmen. The panel also shows the tag number,
' its hex form, the description and the type. Add2ChangesQueue later reads that control through
' GetNewValue and adds or replaces the tag's entry in SeznamZmen, so a tag must be selected, and
' its control built, before a value can be queued.
Imports System.IO
Imports EXIFeditor.Metadata

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents MEcmdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBarPane_mode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents UploadPicturesToFlickrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadToPicasaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenMetaEditorWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents treeimg As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckNewVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AddANewTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupedComboBox1 As GroupedComboBox
    Friend WithEvents GooglePanoramaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditInTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditInTableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' GetNewValue reads EditMode and EditControl back from this object, so it holds whatever the
    ''' last tag selection created.
    ''' </summary>
    Private MyControlsCombobox As New OvladaciPrvky       'the edit control shown for the selected tag

    Private Sub OtevritSouborZParametru(fn As String)
        ' The method stops early only when there is no ";" and the whole string is not an existing
        ' file. A single existing path still works, because Split then gives one item.
        If Not fn.Contains(";") And Not File.Exists(fn) Then Exit Sub
        Dim Items As String() = fn.Split(";"c)
        Dim Polozka As String
        For Each Polozka In Items
            ' Missing paths in the list are skipped without a message.
            If File.Exists(Polozka) Then OtevritSoubor(Polozka)
        Next
        ' The photo list and image data are refreshed once, after all the files are opened, not
        ' once per file.
        SeznamFotekUpdate()
        LoadImageData()
    End Sub

    ''' <summary>
    ''' An empty FileName opens the dialog. Cancelling leaves the list and the selection unchanged.
    ''' </summary>
    Private Sub OtevritSoubor(Optional ByVal FileName As String = "")
        Dim ind As Integer = 0
        Dim filename_short As String = ""
        Dim filename_full As String = ""

        If FileName = "" Then
            With ofd
                .Title = MDXML.Get_MessagesByID(1, "")
                .Filter = MDXML.Get_MessagesByID(2, "")
                .Multiselect = True

                ' The first chosen file becomes the one selected below, even when several files
                ' are picked.
                If Not .ShowDialog(Me) = DialogResult.OK Then Exit Sub
                filename_short = .FileNames(0)
                For Each itm As String In .FileNames
                    filename_full = itm
                    ' ExistujeVSeznamu keeps the list free of duplicate paths, while
                    ' UpdateRecentFiles is still called for files that are already listed.
                    If Not ExistujeVSeznamu(filename_full) Then filelist.Items.Add(New ComboboxItem_ex(System.IO.Path.GetFileName(filename_full), filename_full))
                    If filename_short = "" Then filename_short = System.IO.Path.GetFileName(filename_full)
                    UpdateRecentFiles(filename_full)
                Next
            End With
        Else
            filename_full = FileName
            If Not ExistujeVSeznamu(filename_full) Then filelist.Items.Add(New ComboboxItem_ex(System.IO.Path.GetFileName(filename_full), filename_full))
            UpdateRecentFiles(filename_full)
            filename_short = FileName
        End If


        ' The item whose full path in Hodnota equals the opened file is selected. -1 (no match)
        ' clears the selection.
        ind = -1
        For i As Integer = 0 To filelist.Items.Count - 1
            If CType(filelist.Items(i), ComboboxItem_ex).Hodnota = filename_short Then ind = i
        Next
        filelist.SelectedIndex = ind
        ' The list-action buttons and menu items are enabled only while the list has at least one
        ' item.
        ToolStripButton9.Enabled = Not filelist.Items.Count.Equals(0)
        ToolStripButton10.Enabled = Not filelist.Items.Count.Equals(0)
        RemoveToolStripMenuItem1.Enabled = Not filelist.Items.Count.Equals(0)
        RemoveALLFromListToolStripMenuItem.Enabled = Not filelist.Items.Count.Equals(0)
        Zmeny()

    End Sub


    ''' <summary>
    ''' Scans every item with no early exit and returns True if any item's Hodnota equals s; an
    ''' empty list gives False.
    ''' </summary>
    Public Function ExistujeVSeznamu(s As String) As Boolean
        ExistujeVSeznamu = False
        For Each _ComboboxItem_ex As ComboboxItem_ex In filelist.Items
            If _ComboboxItem_ex.Hodnota = s Then ExistujeVSeznamu = True
        Next
        Return ExistujeVSeznamu
    End Function


    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles GroupedComboBox1.SelectedIndexChanged
        'vybrali jsme název míry, tak vypíšeme hodnotu

        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub
        Dim mdr As MD_row = DirectCast(GroupedComboBox1.SelectedItem, ItemData).METAROW
        Dim tg As String = mdr.Tag
        Dim mdt As String = mdr.Type
        Dim mdn As String = mdr.Name

        Dim nv As Object = Nothing
        Dim je_datum As Boolean = False
        Dim je_bin As Boolean = False
        Dim byt_edit As Boolean = False
        Dim maji_povolene_hodnoty As Boolean = False
        Dim je_text As Boolean = False

        Try
            PictureBox2.Visible = False
            ' The loop has no early exit, so if several queued changes share the tag, the last one
            ' supplies the preset value. nv stays Nothing when the tag is not queued.
            For Each Pol As PopisZmen In SeznamZmen
                If Pol.Tag = tg Then nv = Pol.NovaHodnota
            Next

            If TypeOf (mdr.Value) Is System.Windows.Media.Imaging.BitmapMetadata Then byt_edit = True
            ' The byte editor is used for Undefined-type tags unless the EditUnspecifiedAsByte
            ' setting is on, and it is always used for values of type BitmapMetadata.
            je_bin = (mdr.Type.Equals(T_Undefined) And (Not My.Settings.EditUnspecifiedAsByte)) Or byt_edit
            PictureBox1.Visible = je_bin
            ' The edit control is placed at the combo box's X and the queue button's Y. Its width
            ' is the combo width less the button width and a 10-pixel gap, so it sits beside the
            ' button.
            MyControlsCombobox.CreateSetEditControlNew(Expando3, mdr, nv, New Point(GroupedComboBox1.Location.X, Add2QueueBtn.Location.Y), New Size(GroupedComboBox1.Size.Width - Add2QueueBtn.Size.Width - 10, Add2QueueBtn.Size.Height), je_bin, False)
            TextBox3.Text = tg
            Try
                ' The hex view needs a numeric tag. For example, 306 gives remainders 2, 3, 1,
                ' which are reversed to "132"; a tag that CInt cannot parse leaves the box empty.
                TextBox4.Text = dec2baseN(CInt(tg), 16).ToString().ToLower()
            Catch ex As Exception
                TextBox4.Text = ""
            End Try
            tb_desc.Text = mdn & vbCrLf & vbCrLf & mdr.Description
            tb_type.Text = mdt

            je_datum = mdr.Type.Equals(T_Date)
            je_text = mdr.Type.Equals(T_String)
            maji_povolene_hodnoty = je_datum Or je_text
            ' Advanced features are offered only for Date and String tags.
            af_btn.Enabled = maji_povolene_hodnoty
            AdvFeatures_RefreshDesign(Not IsNothing(mdr.AdvancedFeatures))
            Add2QueueBtn.Visible = True
            StatusBar.Text = ""
        Catch ex As Exception
            ' Any failure shows its message, and controls already updated above keep their new
            ' state.
            StatusBar.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Builds the digits least significant first by repeated Mod and floored division, then
    ''' reverses them. Remainders of 10 or more become letters from "A": 271 gives F, 0, 1, then
    ''' "10F". A value of 0 still runs once and gives "0".
    ''' </summary>
    Private Function dec2baseN(ByVal value As Integer, ByVal outBase As Integer) As String
        Dim divisor, dec As Integer
        Dim temp As Object
        Dim result As String = ""
        divisor = outBase
        dec = value
        Do
            temp = dec Mod divisor
            dec = CInt(Int(dec / divisor))
            If temp >= 10 Then temp = Chr(65 + (temp - 10))
            result &= CStr(temp)
        Loop Until dec = 0
        Return StrReverse(result)
    End Function


    Private Sub Add2ChangesQueue()
        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub
        ' The index is captured here and restored after the refresh calls, so the same tag stays
        ' selected.
        Dim _itemindex As Integer = GroupedComboBox1.SelectedIndex
        Dim change_ID As Integer
        StatusBar.Text = ""
        Dim MDR As MD_row = DirectCast(GroupedComboBox1.SelectedItem, ItemData).METAROW

        Dim tg As String = MDR.Tag
        Dim mdt As String = MDR.Type
        Dim pz As PopisZmen = Nothing
        change_ID = 0
        Try
            ' With apply-to-all on and a Date tag selected, every loaded row whose Name matches a
            ' date tag gets the same edited value. Each is converted by its own TagClass, so XMP
            ' rows receive text and the others receive a date, and all share the selected tag's
            ' AdvancedFeatures.
            If My.Settings.AF_date_apply_to_all And MDR.Type = T_Date Then
                For Each TGR As MDXMLclass.metadataRow In Metadata.GetDatumoveTagy(MDXML.GetMetadataDatatable)
                    For Each x As MD_row In Me.MData.Values
                        If x.Name = TGR.TagName Then
                            change_ID = TagVSeznamuZmen(x.Tag)
                            pz = New PopisZmen(x.Tag, x.TagClass & "." & x.Name, x.Type, x.Value, GetNewValue(x.TagClass), MDR.AdvancedFeatures)
                            ' TagVSeznamuZmen returns -1 for a tag not yet queued. Otherwise the
                            ' existing entry is overwritten, so requeueing replaces the pending
                            ' change for that tag instead of adding a second one.
                            If change_ID = -1 Then SeznamZmen.Add(pz) Else SeznamZmen(change_ID) = pz
                        End If
                    Next
                Next
            Else
                pz = New PopisZmen(MDR.Tag, MDR.TagClass & "." & MDR.Name, MDR.Type, MDR.Value, GetNewValue(MDR.TagClass), MDR.AdvancedFeatures)
                change_ID = TagVSeznamuZmen(tg)
                If change_ID = -1 Then SeznamZmen.Add(pz) Else SeznamZmen(change_ID) = pz
            End If

            ' If GetNewValue throws, execution jumps to the Catch below and these refresh steps
            ' are skipped. Entries already queued earlier in the date loop stay in SeznamZmen.
            ZobrazitZmeny()
            Zmeny()
            GroupedComboBox1.SelectedIndex = _itemindex
            StatusBar.Text = MDXML.Get_MessagesByID(4, "")
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' XMP values stay mostly as text: dates become "yyyy-MM-dd" and numbers keep their raw text.
    ''' Other classes are converted. CULng and CUShort throw on text that is not a number or is out
    ''' of range (e.g. 70000 for Short). The error goes to the status bar and is thrown again.
    ''' </summary>
    Private Function GetNewValue(TagClass As String) As Object
        Dim edit_control As Object
        Dim editMode As OvladaciPrvky.EditovaciMod
        Dim NewValue As Object = Nothing
        ' TextEdit and Nothing are the defaults in case reading the control fails. An edit mode
        ' not handled below returns Nothing.
        editMode = OvladaciPrvky.EditovaciMod.TextEdit
        edit_control = Nothing

        Try
            editMode = MyControlsCombobox.EditMode
            edit_control = MyControlsCombobox.EditControl

            If TagClass.Trim().ToUpper() = "XMP" Then
                Select Case editMode
                    Case OvladaciPrvky.EditovaciMod.DatumEdit
                        NewValue = (DirectCast(edit_control, edit_date)).Value.ToString("yyyy-MM-dd")
                    Case OvladaciPrvky.EditovaciMod.TextEdit
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.LongEdit
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.ShortEdit
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.RationalEdit
                        NewValue = (DirectCast(edit_control, edit_rational)).Value
                    Case OvladaciPrvky.EditovaciMod.GPSedit
                        NewValue = Metadata.GetGPSObject((DirectCast(edit_control, edit_GPS)).Value)
                    Case OvladaciPrvky.EditovaciMod.ComboboxSelect
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.ByteEdit
                        NewValue = (DirectCast(edit_control, edit_byte)).Value
                    Case OvladaciPrvky.EditovaciMod.CommentEdit
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                End Select
            Else
                Select Case editMode
                    Case OvladaciPrvky.EditovaciMod.DatumEdit
                        NewValue = (DirectCast(edit_control, edit_date)).Value
                    Case OvladaciPrvky.EditovaciMod.TextEdit
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.LongEdit
                        NewValue = CULng((DirectCast(edit_control, edit_tb)).Value)
                    Case OvladaciPrvky.EditovaciMod.ShortEdit
                        NewValue = CUShort((DirectCast(edit_control, edit_tb)).Value)
                    Case OvladaciPrvky.EditovaciMod.RationalEdit
                        NewValue = (DirectCast(edit_control, edit_rational)).Value
                    Case OvladaciPrvky.EditovaciMod.GPSedit
                        NewValue = Metadata.GetGPSObject((DirectCast(edit_control, edit_GPS)).Value)
                    Case OvladaciPrvky.EditovaciMod.ComboboxSelect
                        NewValue = (DirectCast(edit_control, edit_tb)).Value
                    Case OvladaciPrvky.EditovaciMod.ByteEdit
                        NewValue = (DirectCast(edit_control, edit_byte)).Value
                    Case OvladaciPrvky.EditovaciMod.CommentEdit
                        ' Outside XMP, comment text is converted through GetCommentArray, while
                        ' XMP keeps the plain string.
                        NewValue = Metadata.GetCommentArray((DirectCast(edit_control, edit_tb)).Value)
                End Select
            End If
        Catch ex As Exception
            StatusBar.Text = ex.Message
            ' The message is set here and rethrown; Add2ChangesQueue catches it and writes the
            ' same message again.
            Throw
        End Try

        Return NewValue
    End Function

End Class
