' Lets the user pick a metadata tag definition from MDXML's metadata table, shows its number and
' type, builds an editor control that fits the type, and returns the filled row through AddNewTag.
' Choosing an item in FlatComboBox1 copies the definition into NewTag through BindSelectedTag.
' CreateSetEditControl then swaps in a new editor, and ZobrazTag refreshes the number and type
' boxes. GlassButton1 runs SetValidation against the type shown in TextBox3. Only while
' spravne_zadani stays true is NewTag rebound with the converted editor value and DialogResult set
' to OK. TextBox1 narrows the list by building a filter for LoadTagsFromDB.
Imports System.Windows.Forms.Control
Imports EXIFeditor.EXIFeditor

Public Class NewExifTag

    ''' <summary>
    ''' Radix used to show the tag number: 10 or 16, taken from the radio buttons' Tag and set to 10
    ''' on Load.
    ''' </summary>
    Private tag_base As Integer
    ''' <summary>
    ''' Row being filled for the caller; it is rebound on every list selection and again on confirm.
    ''' </summary>
    Private NewTag As Metadata.MD_row
    ''' <summary>
    ''' Result of SetValidation; GetNewValue also clears it when a conversion throws, which is why
    ''' GlassButton1 checks it twice.
    ''' </summary>
    Private spravne_zadani As Boolean
    ''' <summary>
    ''' TagType values left out of the list; when Nothing, every row that passes the filter is
    ''' listed.
    ''' </summary>
    Private NezobrazujTagy As String()
    ''' <summary>
    ''' Selects which of the three editor fields is current (GetActualControl) and how its content
    ''' is converted (GetNewValue).
    ''' </summary>
    Private editMode As EditovaciMod
    Private editControl_tb As TextBox
    Private editControl_dtp As DateTimePicker
    Private editControl_btn As Glass.GlassButton
    ''' <summary>
    ''' Position and size handed to each new editor control.
    ''' </summary>
    Private editLocation As Point
    Private editSize As Size
    ''' <summary>
    ''' Filter expression for DataTable.Select, built by TextBox1_TextChanged; while Nothing, Select
    ''' applies no filter.
    ''' </summary>
    Private AktualniFiltr As String
    Public Property AddNewTag() As Metadata.MD_row
        Get
            Return NewTag
        End Get
        Set(ByVal MDR As Metadata.MD_row)
            NewTag = MDR
        End Set
    End Property

    ''' <summary>
    ''' Order matters: BindSelectedTag first puts the new definition's Type into NewTag, and
    ''' CreateSetEditControl then builds the editor from that Type. Passing Nothing clears the
    ''' ValueNew that BindSelectedTag took from the previous editor.
    ''' </summary>
    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        If FlatComboBox1.SelectedItem Is Nothing Then Exit Sub
        BindSelectedTag()
        CreateSetEditControl(Me, NewTag, Nothing, editLocation, editSize)
        ZobrazTag()

    End Sub
    ''' <summary>
    ''' Disposes whichever editors exist, stores NovaHodnota in MDR.ValueNew, then picks an editor
    ''' by MDR.Type. Date and time get a DateTimePicker; string, numeric, rational, GPS and comment
    ''' types get an editable TextBox; byte gets a button that opens ByteEditor; undefined gets a
    ''' read-only TextBox. Errors go to the status panel.
    ''' </summary>
    Private Sub CreateSetEditControl(ByVal ParentControl As Windows.Forms.Control, _
               ByVal MDR As Metadata.MD_row, ByVal NovaHodnota As Object, _
             ByVal MyLocation As Point, ByVal MySize As Size)
        ' Tato procedura vytváří editační Control v závilslosti na RowMetadata
        Dim NewControl As Control = Nothing

        Try
            ' Old editors are removed before a new one is added, so only one control sits at
            ' editLocation.
            If Not editControl_dtp Is Nothing Then ParentControl.Controls.Remove(editControl_dtp) : editControl_dtp.Dispose()
            If Not editControl_tb Is Nothing Then ParentControl.Controls.Remove(editControl_tb) : editControl_tb.Dispose()
            If Not editControl_btn Is Nothing Then ParentControl.Controls.Remove(editControl_btn) : editControl_btn.Dispose()

            ' From the selection handler this is Nothing, and BindSelectedTag has set Value to
            ' Nothing, so the date picker below keeps its own default value.
            MDR.ValueNew = NovaHodnota 'zde se nastaví nova hodnota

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
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                        ' Colon-separated date and time layout, the same pattern used for EXIF
                        ' date-time text.
                        .CustomFormat = "yyyy:MM:dd HH:mm:ss"
                        .Format = DateTimePickerFormat.Custom
                        If IsNothing(MDR.ValueNew) Then
                            If Not IsNothing(MDR.Value) Then .Value = MDR.Value
                        Else
                            .Value = MDR.ValueNew
                        End If
                    End With

                Case Metadata.T_String, Metadata.T_Short, Metadata.T_Long, Metadata.T_Rational, Metadata.T_SRational, Metadata.T_GPSRational, Metadata.T_Comment

                    editControl_tb = New TextBox
                    Select Case MDR.Type
                        Case Metadata.T_Rational, Metadata.T_SRational
                            editMode = EditovaciMod.RationalEdit
                        Case Metadata.T_GPSRational
                            editMode = EditovaciMod.GPSedit
                            ' The GPS box starts with the zero template 0° 0" 0' so the user edits
                            ' an existing layout.
                            editControl_tb.Text = String.Format("{0}° {1}"" {2}'", 0, 0, 0)
                        Case Metadata.T_Comment
                            editMode = EditovaciMod.CommentEdit
                        Case Else
                            editMode = EditovaciMod.TextEdit
                    End Select
                    ParentControl.Controls.Add(editControl_tb)

                    With editControl_tb
                        .Name = "tb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left
                    End With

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
                        ' The button's Tag carries the byte value, preferring ValueNew over Value;
                        ' ByteEditor edits this Tag, and GetNewValue reads it back.
                        If IsNothing(MDR.ValueNew) Then
                            .Tag = MDR.Value
                        Else
                            .Tag = MDR.ValueNew
                        End If
                        .Text = CType(Metadata.GetStringValue(MDR), String)
                        ToolTip1.SetToolTip(editControl_btn, My.Resources.EXIFeditor.ByteEditor_btn)
                        ' Each new button gets its own handler; the previous button was disposed
                        ' above.
                        AddHandler .Click, AddressOf editControl_btn_Click
                    End With

                Case Metadata.T_Undefined
                    ' Undefined values are shown read-only in TextEdit mode, so GetNewValue
                    ' returns their displayed text unchanged.
                    editMode = EditovaciMod.TextEdit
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
            End Select
            StatusBar1.Text = ""
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try


    End Sub
    ''' <summary>
    ''' Hands the button's Tag to ByteEditor. On OK it stores the edited value back in Tag and
    ''' refreshes the caption. On any other result Tag stays as it was, and Finally still disposes
    ''' the dialog after Exit Sub.
    ''' </summary>
    Private Sub editControl_btn_Click(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs)
        Dim myBEditor As New ByteEditor

        Try
            With myBEditor
                .Value = editControl_btn.Tag
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    editControl_btn.Tag = .Value
                    editControl_btn.Text = Metadata.getByteString(.Value)
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        Finally
            myBEditor.Dispose()
        End Try

    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, _
                                                                    ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' Both radio buttons share this handler; each carries its base in Tag, and the display is
        ' redrawn at once.
        tag_base = CType(CType(sender, RadioButton).Tag, Integer)
        ZobrazTag()
    End Sub
    ''' <summary>
    ''' Shows the selected definition's tag number in base tag_base and its type in TextBox3, which
    ''' SetValidation later reads. It also sets the description as the current editor's tooltip.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub ZobrazTag()
        If FlatComboBox1.SelectedItem Is Nothing Then Exit Sub

        Dim a As String
        Dim c As MDXMLclass.metadataRow = Nothing
        a = ""
        Try
            c = CType(CType(FlatComboBox1.SelectedItem, ComboboxItem_ex).Tag, MDXMLclass.metadataRow)
            Select Case tag_base
                Case 10
                    TextBox2.Text = c.Tag
                Case 16
                    TextBox2.Text = Dec2Hex(CType(c.Tag, Integer))
                ' Any base other than 16 shows the number in decimal.
                Case Else
                    TextBox2.Text = c.Tag
            End Select
            a = c.TagType
            TextBox3.Text = a
            If Not GetActualControl() Is Nothing Then
                ToolTip1.SetToolTip(GetActualControl(), c.TagDescription)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NewExifTag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The base is set before loading, because the load selects item 0 and so triggers
        ' ZobrazTag.
        tag_base = 10
        LoadTagsFromDB()
    End Sub
    ''' <summary>
    ''' Refills FlatComboBox1 from the filtered table, skipping excluded types. Each item shows
    ''' "TagClass.TagName" and carries the row in Tag. Setting SelectedIndex to 0 fires the
    ''' selection handler, which binds and builds the editor for the first item. When nothing
    ''' matches, setting index 0 on an empty list throws, and the exception text replaces the count
    ''' message. The cursor is reset on both paths.
    ''' </summary>
    Private Sub LoadTagsFromDB()
        Dim a() As DataRow
        Dim O As ComboboxItem_ex = Nothing
        Dim MDR As MDXMLclass.metadataRow
        Dim i As Integer
        Try
            FlatComboBox1.Items.Clear()
            Cursor.Current = Cursors.AppStarting
            a = MDXML.GetMetadataDatatable.Select(AktualniFiltr)
            For i = 0 To a.Length - 1
                MDR = CType(a(i), MDXMLclass.metadataRow)
                If NezobrazujTagy Is Nothing OrElse Array.IndexOf(NezobrazujTagy, MDR.TagType) < 0 Then
                    O = New ComboboxItem_ex(MDR.TagClass & "." & MDR.TagName, MDR.TagType)
                    O.Tag = MDR
                    FlatComboBox1.Items.Add(O)
                    O = Nothing
                End If
            Next

            FlatComboBox1.DisplayMember = "text"
            FlatComboBox1.SelectedIndex = 0
            StatusBarPanel1.Text = String.Format(MDXML.Get_MessagesByID(58, ""), FlatComboBox1.Items.Count)
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears the current editor's error, then checks the editor by the type in TextBox3. Types not
    ''' listed here (byte, GPS, comment, time, undefined) pass unchecked. spravne_zadani ends true
    ''' only when the current editor carries no error text.
    ''' </summary>
    Private Sub SetValidation()
        Dim MyChar As Char
        Dim chybny_znak As Boolean
        If GetActualControl() IsNot Nothing Then err.SetError(GetActualControl(), "")
        Select Case TextBox3.Text
            Case Metadata.T_String 'textove tagy
                chybny_znak = False
                For Each MyChar In editControl_tb.Text
                    ' Character codes 32 to 127 pass; a tab (9) or 'é' (233) marks the text as
                    ' wrong.
                    If Asc(MyChar) > 127 Or Asc(MyChar) < 32 Then
                        chybny_znak = True
                    End If
                Next
                If chybny_znak Then
                    err.SetError(editControl_tb, MDXML.Get_MessagesByID(20, ""))
                    StatusBar1.Panels(0).Text = MDXML.Get_MessagesByID(20, "")
                End If

            Case Metadata.T_Long, _
            Metadata.T_Short
                If Not IsNumeric(editControl_tb.Text) Then
                    err.SetError(editControl_tb, MDXML.Get_MessagesByID(19, ""))
                    StatusBar1.Panels(0).Text = MDXML.Get_MessagesByID(19, "")
                End If
            Case Metadata.T_Date
                If Not IsDate(editControl_dtp.Value) Then
                    err.SetError(editControl_dtp, MDXML.Get_MessagesByID(19, ""))
                    StatusBar1.Panels(0).Text = MDXML.Get_MessagesByID(19, "")
                End If
            Case Metadata.T_Rational, _
                Metadata.T_SRational
                Dim ValidationOK As Boolean
                Dim myarr As String()
                ' Empty text becomes "/", which splits into two empty parts that fail IsNumeric,
                ' so an empty rational is rejected.
                If editControl_tb.Text = "" Then editControl_tb.Text = "/"
                ValidationOK = True
                Try
                    ' "3/4" passes; "3" gives one part, so reading index 1 throws and is caught as
                    ' invalid; "1/2/3" passes because only the first two parts are checked.
                    myarr = editControl_tb.Text.Split("/"c)
                    If IsNumeric(myarr(0)) And IsNumeric(myarr(1)) Then
                        ValidationOK = True
                    Else
                        ValidationOK = False
                    End If
                Catch ex As Exception
                    ValidationOK = False
                End Try

                If Not ValidationOK Then
                    err.SetError(editControl_tb, MDXML.Get_MessagesByID(21, ""))
                    StatusBar1.Panels(0).Text = MDXML.Get_MessagesByID(21, "")
                End If
        End Select
        spravne_zadani = (CType(err.GetError(GetActualControl()), String) = "")

    End Sub
    ''' <summary>
    ''' Validates the editor text, then rebinds the tag so GetNewValue converts the editor content.
    ''' A conversion failure clears spravne_zadani, so the flag is tested again before OK is set.
    ''' Setting DialogResult closes the modal form.
    ''' </summary>
    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        Dim NewTagClass As Object = Nothing
        Dim oMDRow As MDXMLclass.metadataRow = Nothing
        SetValidation()
        If spravne_zadani = False Then Exit Sub
        NewTagClass = FlatComboBox1.SelectedItem
        If NewTagClass Is Nothing Then Exit Sub

        Try
            oMDRow = CType(CType(FlatComboBox1.SelectedItem, ComboboxItem_ex).Tag, MDXMLclass.metadataRow)
            BindSelectedTag()
            If Not spravne_zadani Then Exit Sub
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected definition's fields into NewTag, resets Value to Nothing and fills
    ''' ValueNew by converting the current editor for the definition's TagClass.
    ''' </summary>
    Private Sub BindSelectedTag()
        Dim oMDRow As MDXMLclass.metadataRow = Nothing
        Try
            oMDRow = CType(CType(FlatComboBox1.SelectedItem, ComboboxItem_ex).Tag, MDXMLclass.metadataRow)
            NewTag.Description = oMDRow.TagDescription
            NewTag.IFD = oMDRow.TagIFD
            NewTag.Tag = oMDRow.Tag
            NewTag.TagClass = oMDRow.TagClass
            NewTag.Type = oMDRow.TagType
            NewTag.TypeFormat = oMDRow.TagTypeFormat
            NewTag.Name = oMDRow.TagName
            NewTag.Value = Nothing
            NewTag.ValueNew = GetNewValue(NewTag.TagClass)

        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try
    End Sub

    Private Sub GlassButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' Maps editMode to its editor; modes not listed return Nothing, which callers test for.
    ''' </summary>
    Private Function GetActualControl() As Control
        Dim ActualControl As Control = Nothing

        Select Case editMode
            Case EditovaciMod.ByteEdit
                ActualControl = CType(editControl_btn, Control)
            Case EditovaciMod.DatumEdit
                ActualControl = CType(editControl_dtp, Control)
            Case EditovaciMod.CommentEdit, EditovaciMod.TextEdit, EditovaciMod.RationalEdit, EditovaciMod.GPSedit
                ActualControl = CType(editControl_tb, Control)
        End Select
        Return ActualControl
    End Function
    ''' <summary>
    ''' For class XMP (trimmed, any case) it returns strings. Dates become "yyyy-MM-dd", which drops
    ''' the time, and text-type editors return their raw text; ByteEdit gives Nothing here. For
    ''' other classes it returns typed values: the DateTime, the text, Metadata conversions for
    ''' rational, GPS and comment, or the byte button's Tag. A throwing conversion returns Nothing
    ''' and clears spravne_zadani.
    ''' </summary>
    Private Function GetNewValue(ByVal TagClass As String) As Object
        Dim NewValue As Object = Nothing

        Try
            ' zde podle TagClass vybírá převodní funkci pro nastavní patřičné třídy
            If TagClass.Trim.ToUpper = "XMP" Then
                Select Case editMode
                    Case EditovaciMod.DatumEdit

                        NewValue = editControl_dtp.Value.ToString("yyyy-MM-dd")
                    Case EditovaciMod.TextEdit, EditovaciMod.LongEdit, EditovaciMod.ShortEdit, EditovaciMod.RationalEdit, EditovaciMod.GPSedit, EditovaciMod.CommentEdit
                        NewValue = editControl_tb.Text
                End Select
            Else
                Select Case editMode
                    Case EditovaciMod.DatumEdit
                        NewValue = editControl_dtp.Value

                    Case EditovaciMod.TextEdit
                        NewValue = editControl_tb.Text

                    Case EditovaciMod.RationalEdit
                        NewValue = Metadata.GetRationalFromString(editControl_tb.Text)
                    Case EditovaciMod.GPSedit
                        NewValue = Metadata.GetGPSObject(editControl_tb.Text)
                    Case EditovaciMod.ByteEdit
                        NewValue = editControl_btn.Tag
                    Case EditovaciMod.CommentEdit
                        NewValue = Metadata.GetCommentArray(editControl_tb.Text)
                End Select
            End If
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
            spravne_zadani = False
        End Try
        Return NewValue
    End Function

    ''' <summary>
    ''' Builds a LIKE filter on TagName from the search text and reloads the list on every change.
    ''' [, ], * and % are wrapped in brackets so they match literally, and a single quote is doubled
    ''' for the string literal. Typing 50% gives TagName LIKE '*50[%]*'.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim Hledany As New System.Text.StringBuilder
        For Each Znak As Char In TextBox1.Text
            Select Case Znak
                Case "["c, "]"c, "*"c, "%"c
                    Hledany.Append("[").Append(Znak).Append("]")
                Case "'"c
                    Hledany.Append("''")
                Case Else
                    Hledany.Append(Znak)
            End Select
        Next
        AktualniFiltr = String.Format("TagName LIKE '*{0}*'", Hledany.ToString())
        LoadTagsFromDB()
    End Sub
End Class
