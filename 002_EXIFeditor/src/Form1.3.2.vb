' Handles opening image files into the photo list and the EXIF tab, where the selected tag is
' shown, edited and queued as a change. OtevritSoubor adds paths to filelist and selects the first
' one opened. Picking a tag in ComboBox1 runs CreateSetEditControl, which builds one edit control
' for the tag's type and sets editMode. Add2ChangesQueue then calls GetNewValue, which reads that
' control according to editMode, and stores a PopisZmen in SeznamZmen, one entry per tag. editMode
' and the three editControl fields are shared state, so GetNewValue must only run after
' CreateSetEditControl has built the control for the current tag.
Imports System.IO
Imports EXIFeditor.EXIFeditor

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "NACTENI/IMPORT - OTEVRENI SOUBORU"
    ''' <summary>
    ''' Paths that do not exist are ignored without a message. Otherwise the file is added and
    ''' selected first, and only then are SeznamFotekUpdate and LoadImageData run, so both see the
    ''' updated list.
    ''' </summary>
    Private Sub OtevritSouborZParametru(ByVal fn As String)
        If Not File.Exists(fn) Then Exit Sub
        OtevritSoubor(fn)
        SeznamFotekUpdate()
        LoadImageData()
    End Sub

    ''' <summary>
    ''' With an empty FileName a multi-select dialog is shown. Otherwise the given path is used
    ''' directly, with no existence check here. Each path is added once to filelist as display name
    ''' plus full path in Hodnota, and is recorded in the recent files.
    ''' </summary>
    Private Sub OtevritSoubor(Optional ByVal FileName As String = "")
        Dim index As Integer = 0, FileNameWithoutPath As String = "", FN2 As String = ""

        'otevreni souboru dialogem
        If FileName = "" Then
            ' Cancelling the dialog exits before any list, selection or button state changes.
            ' FileNameWithoutPath receives the full path of the first selected file, so that file
            ' becomes the selected item below.
            With ofd
                .Title = MDXML.Get_MessagesByID(1, "")
                .Filter = MDXML.Get_MessagesByID(2, "")
                .Multiselect = True
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                'Uložit cestu k lístku
                FileNameWithoutPath = .FileNames(0)

                ' Projdi všechny vybrané soubory a zapiš do ComboBox
                For Each FN2 In .FileNames
                    'Musí takto, protoze nebude fungovat datove zdroj s ukazatelem List(), pokud bude odstranen polozka. Index se zmeni.
                    If Not ExistujeVSeznamu(FN2) Then filelist.Items.Add(New ComboboxItem_ex(Path.GetFileName(FN2), FN2))
                    If FileNameWithoutPath = "" Then FileNameWithoutPath = Path.GetFileName(FN2)
                    UpdateRecentFiles(FN2)
                Next
            End With

        Else
            ' Here FileNameWithoutPath is set to the whole given path, which matches the Hodnota
            ' stored for this file.
            FN2 = FileName
            'Musí takto, protoze nebude fungovat datove zdroj s ukazatelem List(), pokud bude odstranen polozka. Index se zmeni.
            If Not ExistujeVSeznamu(FN2) Then filelist.Items.Add(New ComboboxItem_ex(Path.GetFileName(FN2), FN2))
            'Uložit cestu k lístku
            UpdateRecentFiles(FN2)
            FileNameWithoutPath = FileName
        End If

        ' Vybrat polozku v seznamu podle plne cesty souboru
        ' The item whose full path in Hodnota equals the opened file is selected. A result
        ' of -1 clears the selection.
        index = -1
        For i As Integer = 0 To filelist.Items.Count - 1
            If CType(filelist.Items(i), ComboboxItem_ex).Hodnota = FileNameWithoutPath Then index = i
        Next
        ' ExistujeVSeznamu keeps paths unique, so at most one item can match. The loop has no
        ' early exit, so with duplicates the last match would win.
        filelist.SelectedIndex = index

        ' The two toolbar buttons and the two remove menu items are enabled exactly when the list
        ' holds at least one item.
        ToolStripButton9.Enabled = Not filelist.Items.Count.Equals(0)
        ToolStripButton10.Enabled = Not filelist.Items.Count.Equals(0)

        RemoveToolStripMenuItem1.Enabled = Not filelist.Items.Count.Equals(0)
        RemoveALLFromListToolStripMenuItem.Enabled = Not filelist.Items.Count.Equals(0)

        Zmeny()
    End Sub

    ''' <summary>
    ''' Compares s with the full path in every item's Hodnota and does not stop at the first match.
    ''' An empty list gives False. OtevritSoubor uses this as the duplicate check.
    ''' </summary>
    Function ExistujeVSeznamu(ByVal s As String) As Boolean
        'vraci pravdu pokud v seznamu fotek existuje zaznam s danou hodnotou parametru s
        Dim o As ComboboxItem_ex
        ExistujeVSeznamu = False
        For Each o In filelist.Items
            If o.Hodnota = s Then ExistujeVSeznamu = True
        Next
    End Function

#End Region


#Region "TAB-EXIF"


    ''' <summary>
    ''' Rebuilds the EXIF tab for the chosen tag. Any queued change for the tag is shown instead of
    ''' the original value. On any error the message goes to the status bar and the queue button is
    ''' left as set by CreateSetEditControl.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        'Tady pres objekt
        Dim objMD As Metadata.MD_row
        Dim TagId As String
        Dim DatumVhodny As Boolean = False
        Dim ZmenitTyp As String
        Dim NovaHodnota As Object = Nothing
        objMD = CType(ComboBox1.SelectedItem, ListBoxItem_ext).METAROW
        TagId = objMD.Tag
        ZmenitTyp = objMD.Type

        Try
            PictureBox2.Visible = False


            'kvuli zmene hodnoty - NE LOAD
            'nagduj nejak tu hodnotu...
            For Each o As PopisZmen In SeznamZmen
                ' NovaHodnota stays Nothing when the tag has no queued change, so the control
                ' shows the original value. Add2ChangesQueue keeps one entry per tag, so at most
                ' one matches.
                If o.Tag = TagId Then NovaHodnota = o.NovaHodnota
            Next


            Dim jeEditovatelny As Boolean = False
            Dim jeBitmapneEditovatelny As Boolean = False
            Dim jeDatovaPolozka As Boolean
            Dim jeObsahoveRowPolozka As Boolean

            ' A value that is itself a BitmapMetadata block makes the tag read-only.
            If TypeOf objMD.Value Is System.Windows.Media.Imaging.BitmapMetadata Then jeBitmapneEditovatelny = True


            ' Passed on as PouzeProCteni. It is true for a T_Undefined tag when
            ' EditUnspecifiedAsByte is off, or when the value is a nested BitmapMetadata.
            ' CreateSetEditControl uses its negation as Enabled for the date picker and byte button,
            ' and uses it as ReadOnly for text boxes.
            jeEditovatelny = (objMD.Type.Equals(Metadata.T_Undefined) And Not My.Settings.EditUnspecifiedAsByte) Or jeBitmapneEditovatelny


            ' PictureBox1 appears when the tag is read-only. The edit control built next sits at
            ' the combo box's X and the queue button's Y. Its width is the combo width minus the
            ' button width minus 10.
            PictureBox1.Visible = jeEditovatelny


            '** NOVE VYTVORENI KONTROLY PRO VOLBU AKTUALNE ZOBRAZOVANE POLOZKY , pozice
            CreateSetEditControl(Expando3, objMD, NovaHodnota, New Point(ComboBox1.Location.X, Add2QueueBtn.Location.Y), New Size(ComboBox1.Size.Width - Add2QueueBtn.Size.Width - 10, Add2QueueBtn.Size.Height), jeEditovatelny)


            TextBox3.Text = TagId

            Try
                ' Shows the tag id in lowercase hex. For example, "40961" becomes "A001" and then
                ' "a001". A non-numeric id makes CInt throw, and the box is cleared.
                TextBox4.Text = dec2baseN(CInt(TagId), 16).ToString.ToLower
            Catch ex As Exception
                TextBox4.Text = ""
            End Try

            tb_desc.Text = objMD.Name & vbCrLf & vbCrLf & objMD.Description
            tb_type.Text = ZmenitTyp

            jeDatovaPolozka = objMD.Type.Equals(Metadata.T_Date)
            jeObsahoveRowPolozka = objMD.Type.Equals(Metadata.T_String)
            ' The advanced-features button is enabled only for date and string tags.
            DatumVhodny = jeDatovaPolozka Or jeObsahoveRowPolozka

            af_btn.Enabled = DatumVhodny

            AdvFeatures_RefreshDesign(Not objMD.AdvancedFeatures Is Nothing)

            ' This is reached only when the control was built. If building fails,
            ' CreateSetEditControl hides this button and rethrows, and the Catch below leaves it
            ' hidden.
            Add2QueueBtn.Visible = True
            StatusBar.Text = ""
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the previous edit control with one suited to MDR.Type and records the matching
    ''' editMode for GetNewValue. PouzeProCteni disables the picker and the byte button and makes
    ''' text boxes read-only.
    ''' </summary>
    Private Sub CreateSetEditControl(ByVal ParentControl As Control, ByVal MDR As Metadata.MD_row, ByVal NovaHodnota As Object, ByVal MyLocation As Point, ByVal MySize As Size, ByVal PouzeProCteni As Boolean)
        Try
            'odstraneni predchozich editovacich kontrol
            If editControl_dtp IsNot Nothing Then ParentControl.Controls.Remove(editControl_dtp)
            If editControl_tb IsNot Nothing Then ParentControl.Controls.Remove(editControl_tb)
            If editControl_btn IsNot Nothing Then ParentControl.Controls.Remove(editControl_btn)
            ' Controls are removed from the parent before being disposed. The fields are then set
            ' to Nothing, so the next call does not touch already disposed controls.
            If editControl_dtp IsNot Nothing Then editControl_dtp.Dispose()
            If editControl_tb IsNot Nothing Then editControl_tb.Dispose()
            If editControl_btn IsNot Nothing Then editControl_btn.Dispose()
            editControl_btn = Nothing
            editControl_dtp = Nothing
            editControl_tb = Nothing

            ' The branches below prefer ValueNew whenever it is not Nothing, so a queued change is
            ' shown rather than the stored value.
            MDR.ValueNew = NovaHodnota

            Select Case MDR.Type
                Case Metadata.T_Date, Metadata.T_Time
                    editMode = EditovaciMod.DatumEdit
                    editControl_dtp = New DateTimePicker
                    ParentControl.Controls.Add(editControl_dtp)
                    With editControl_dtp
                        .Name = "dtp_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                        ' The custom format uses colons in the date part, in the form "2020:01:31
                        ' 12:00:00".
                        .CustomFormat = "yyyy:MM:dd HH:mm:ss"
                        .Format = DateTimePickerFormat.Custom
                        If MDR.ValueNew Is Nothing Then
                            ' If CDate fails, the Catch below hides the queue button and passes the
                            ' error on. The picker is already on the parent by then.
                            .Value = CDate(MDR.Value)
                        Else
                            .Value = CDate(MDR.ValueNew)
                        End If
                    End With
                    editControl_dtp.Enabled = Not PouzeProCteni

                Case Metadata.T_String, Metadata.T_Short, Metadata.T_Long, Metadata.T_Rational, Metadata.T_SRational, Metadata.T_GPSRational, Metadata.T_Comment
                    ' Each text-based type gets its own editMode, because GetNewValue converts the
                    ' same text box differently for each mode.
                    Select Case MDR.Type
                        Case Metadata.T_Rational, Metadata.T_SRational
                            editMode = EditovaciMod.RationalEdit
                        Case Metadata.T_GPSRational
                            editMode = EditovaciMod.GPSedit
                        Case Metadata.T_Comment
                            editMode = EditovaciMod.CommentEdit
                        Case Metadata.T_Short
                            editMode = EditovaciMod.ShortEdit
                        Case Metadata.T_Long
                            editMode = EditovaciMod.LongEdit
                        Case Else
                            editMode = EditovaciMod.TextEdit
                    End Select
                    editControl_tb = New TextBox
                    ParentControl.Controls.Add(editControl_tb)
                    With editControl_tb
                        .Name = "tb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                        .Text = Metadata.GetStringValue(MDR)
                    End With
                    ' The handler is attached only after Text is filled, so loading the initial
                    ' value does not raise TextValueChanged.
                    AddHandler editControl_tb.TextChanged, AddressOf TextValueChanged
                    editControl_tb.ReadOnly = PouzeProCteni

                Case Metadata.T_Byte
                    editMode = EditovaciMod.ByteEdit
                    editControl_btn = New Glass.GlassButton
                    ParentControl.Controls.Add(editControl_btn)
                    With editControl_btn
                        .Name = "btn_edit_byte"
                        .ForeColor = Color.Black
                        .BackColor = Color.DarkCyan
                        .GlowColor = Color.PowderBlue
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                        If MDR.ValueNew Is Nothing Then
                            ' The raw byte value travels in Tag. GetNewValue returns this Tag as
                            ' the new value in ByteEdit mode.
                            .Tag = MDR.Value
                        Else
                            .Tag = MDR.ValueNew
                        End If
                        .Text = Metadata.GetStringValue(MDR)
                        ToolTip1.SetToolTip(editControl_btn, My.Resources.EXIFeditor.ByteEditor_btn)
                    End With
                    AddHandler editControl_btn.Click, AddressOf editControl_btn_Click
                    editControl_btn.Enabled = Not PouzeProCteni

                Case Metadata.T_Undefined
                    ' This branch builds only a text box and does not assign editMode.
                    editControl_tb = New TextBox
                    ParentControl.Controls.Add(editControl_tb)
                    With editControl_tb
                        .Name = "tb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                        .Text = Metadata.GetStringValue(MDR)
                        .ReadOnly = True
                    End With
                    editControl_tb.ReadOnly = PouzeProCteni
            End Select
        Catch ex As Exception
            ' The queue button is hidden so a half-built control cannot be queued. The error is
            ' rethrown to the selection handler, which shows it.
            Add2QueueBtn.Visible = False
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Converts by repeated division, collecting remainders from the lowest digit upward and
    ''' reversing them at the end. Digits of 10 or more become letters starting at "A". For example,
    ''' 306 gives remainders 2, 3, 1, which reverse to "132". Because the loop tests at the bottom,
    ''' 0 yields "0".
    ''' </summary>
    Private Function dec2baseN(ByVal value As Integer, ByVal outBase As Integer) As String
        Dim zaklad, cislo As Integer
        Dim zbytek As Object
        Dim vysledek As String = ""
        zaklad = outBase
        cislo = value
        Do
            zbytek = cislo Mod zaklad
            cislo = CInt(Int(cislo / zaklad))
            If zbytek >= 10 Then zbytek = Chr(CInt(65 + (zbytek - 10)))
            vysledek &= CStr(zbytek)
        Loop While cislo <> 0
        Return StrReverse(vysledek)
    End Function

    ''' <summary>
    ''' Turns the current edit control's value into a PopisZmen for the selected tag and stores it
    ''' in SeznamZmen. The change list and the change state are refreshed afterwards.
    ''' </summary>
    Private Sub Add2ChangesQueue()
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        Dim index As Integer
        Dim objMD As Metadata.MD_row
        Dim zmena As PopisZmen
        Dim vybranyIndex As Integer = ComboBox1.SelectedIndex
        StatusBar.Text = ""
        objMD = CType(ComboBox1.SelectedItem, ListBoxItem_ext).METAROW
        Dim TagId As String = objMD.Tag
        Dim ZmenitTyp As String = objMD.Type
        zmena = Nothing
        index = 0

        Try
            ' When the setting is on and the selected tag is a date, every loaded tag whose name
            ' is in the date-tag table receives the same change. Each gets its own old value, tag
            ' id and type, plus the selected row's AdvancedFeatures.
            If My.Settings.AF_date_apply_to_all And objMD.Type = Metadata.T_Date Then
                'zmena se aplikuje na vsechny datumove tagy
                For Each radek As MDXMLclass.metadataRow In Metadata.GetDatumoveTagy(MDXML.GetMetadataDatatable)
                    For Each md As Metadata.MD_row In MData.Values
                        If md.Name = radek.TagName Then
                            index = TagVSeznamuZmen(md.Tag)
                            ' GetNewValue is called with each tag's own class, so an XMP date tag
                            ' gets "yyyy-MM-dd" text while the other classes get a DateTime.
                            zmena = New PopisZmen(md.Tag, md.TagClass & "." & md.Name, md.Type, md.Value, GetNewValue(md.TagClass), objMD.AdvancedFeatures)
                            ' An existing entry for the tag is overwritten in place rather than
                            ' appended. This keeps SeznamZmen to one entry per tag, which the
                            ' selection handler relies on.
                            If index = -1 Then
                                SeznamZmen.Add(zmena)
                            Else
                                SeznamZmen(index) = zmena
                            End If
                        End If
                    Next
                Next
            Else
                zmena = New PopisZmen(objMD.Tag, objMD.TagClass & "." & objMD.Name, objMD.Type, objMD.Value, GetNewValue(objMD.TagClass), objMD.AdvancedFeatures)
                index = TagVSeznamuZmen(TagId)
                If index = -1 Then
                    SeznamZmen.Add(zmena)
                Else
                    SeznamZmen(index) = zmena
                End If
            End If

            ZobrazitZmeny()
            Zmeny()
            ' Restores the index saved on entry after the refresh calls above.
            ComboBox1.SelectedIndex = vybranyIndex
            StatusBar.Text = MDXML.Get_MessagesByID(4, "")
        Catch ex As Exception
            ' A conversion error from GetNewValue ends here. In the apply-to-all loop, tags
            ' processed before the failure stay queued.
            StatusBar.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Reads the new value from the control built by CreateSetEditControl, choosing the control by
    ''' editMode. Any error is reported in the status bar and then rethrown. The tag class is
    ''' trimmed and uppercased, so " xmp" also counts as XMP.
    ''' </summary>
    Private Function GetNewValue(ByVal TagClass As String) As Object
        Dim hodnota As Object = Nothing
        Try
            ' XMP tags get their value as text, with dates as "yyyy-MM-dd". Other tag classes get
            ' typed values from the edit control. If the text fails to convert (for example
            ' "70000" for a short, or letters for a long), the Catch puts the message in the
            ' status bar and passes the error on to the caller.
            If TagClass.Trim.ToUpper = "XMP" Then
                Select Case editMode
                    Case EditovaciMod.DatumEdit
                        hodnota = editControl_dtp.Value.ToString("yyyy-MM-dd")
                    Case EditovaciMod.TextEdit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.LongEdit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.ShortEdit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.RationalEdit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.GPSedit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.CommentEdit
                        hodnota = editControl_tb.Text
                    ' For an XMP tag in byte mode no value is read, and Nothing is returned.
                    Case EditovaciMod.ByteEdit
                End Select
            Else
                Select Case editMode
                    Case EditovaciMod.DatumEdit
                        hodnota = editControl_dtp.Value
                    Case EditovaciMod.TextEdit
                        hodnota = editControl_tb.Text
                    Case EditovaciMod.LongEdit
                        ' CULng and CUShort throw on negative or out-of-range text. For example,
                        ' "-1" overflows either one.
                        hodnota = CULng(editControl_tb.Text)
                    Case EditovaciMod.ShortEdit
                        hodnota = CUShort(editControl_tb.Text)
                    Case EditovaciMod.RationalEdit
                        hodnota = Metadata.GetRationalFromString(editControl_tb.Text)
                    Case EditovaciMod.GPSedit
                        hodnota = Metadata.GetGPSObject(editControl_tb.Text)
                    Case EditovaciMod.ByteEdit
                        hodnota = editControl_btn.Tag
                    Case EditovaciMod.CommentEdit
                        hodnota = Metadata.GetCommentArray(editControl_tb.Text)
                End Select
            End If
        Catch ex As Exception
            StatusBar.Text = ex.Message
            Throw
        End Try
        Return hodnota
    End Function

#End Region


End Class
