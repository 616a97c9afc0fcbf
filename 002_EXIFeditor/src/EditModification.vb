''' <summary>
''' A dialog for editing one pending metadata change. The caller assigns PZ, which also looks up the
''' matching metadata row, shows the form and reads PZ back after an OK result. On Load the
''' read-only fields are filled, one editor control is built to suit the value type, and the icon
''' and advanced-feature button are set. On OK, GetNewValue reads that editor according to editMode,
''' and a new PopisZmen replaces mPZ, keeping the tag, name, type and old value.
''' </summary>
Friend Class EditModification
    'ovládací prvky pro editaci
    Private editMode As OvladaciPrvky.EditovaciMod
    ''' <summary>
    ''' Only one of these three is created per form, depending on the row type; editMode records
    ''' which one GetNewValue reads.
    ''' </summary>
    Private editControl_tb As TextBox
    Private editControl_dtp As DateTimePicker
    Private editControl_btn As Glass.GlassButton

    'Ostatní
    Private editLocation As Point
    Private editSize As Size

    ''' <summary>
    ''' Assign this before the form loads, because Load and CreateSetEditControl read both mPZ and
    ''' mdr.
    ''' </summary>
    Public Property PZ() As PopisZmen
        Get
            Return mPZ
        End Get
        Set(ByVal value As PopisZmen)
            mPZ = value
            ' The row is looked up again on every assignment, so mdr always describes the current
            ' change, and CreateSetEditControl later writes its new value into it.
            mdr = Metadata.MD_row.GetFromPopisZmen(mPZ)
        End Set
    End Property

    Private mPZ As PopisZmen
    Private mdr As Metadata.MD_row

    ''' <summary>
    ''' The OK button turns the editor contents into a new PopisZmen and closes the dialog.
    ''' </summary>
    Private Sub GlassButton1_Click(sender As Object, e As EventArgs) Handles GlassButton1.Click
        Dim AF As String = Nothing
        ' An empty advanced-feature box becomes Nothing, so the rebuilt change records no advanced
        ' feature.
        If Not TextBox6.Text = "" Then
            AF = TextBox6.Text
        End If
        Dim newValue As Object
        ' If conversion fails, the message is shown and the dialog stays open with mPZ unchanged,
        ' so the user can correct the input.
        Try
            newValue = GetNewValue()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' Only the new value and the advanced feature are replaced; the caller reads the result
        ' through PZ after OK.
        mPZ = New PopisZmen(mPZ.Tag, mPZ.Nazev, mPZ.Type, mPZ.StaraHodnota, newValue, AF)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Funkce pro zjištění hodnoty editovací kontrolky a vrácení výsledného objektu pro uložení do PopisZmen NovaHodnota
    ''' </summary>
    ''' <returns>Returns Objekt reprezentující novou hodnotu v kontrolce</returns>
    Private Function GetNewValue() As Object
        ' For a removal, where NovaHodnota is Nothing, Load creates no editor, so reading one
        ' fails and the catch returns this Nothing, keeping the change a removal.
        Dim result As Object = Nothing

        ' An exception while reading or converting the editor is swallowed, giving Nothing, only
        ' when the change has no new value; otherwise it is passed on to the caller.
        Try

            ' editMode is set by CreateSetEditControl, in the branch that built the editor.
            Select Case editMode
                Case OvladaciPrvky.EditovaciMod.DatumEdit
                    result = editControl_dtp.Value
                Case OvladaciPrvky.EditovaciMod.TextEdit
                    result = editControl_tb.Text
                Case OvladaciPrvky.EditovaciMod.RationalEdit
                    result = Metadata.GetRationalFromString(editControl_tb.Text)
                Case OvladaciPrvky.EditovaciMod.GPSedit
                    result = Metadata.GetGPSObject(editControl_tb.Text)
                Case OvladaciPrvky.EditovaciMod.ByteEdit
                    ' The byte editor keeps its value in the button's Tag; the button text is only
                    ' its display form.
                    result = editControl_btn.Tag
                Case OvladaciPrvky.EditovaciMod.CommentEdit
                    result = Metadata.GetCommentArray(editControl_tb.Text)
            End Select
        Catch ex As Exception
            ' Throw rethrows the original exception, and GlassButton1_Click shows its message.
            If Not mPZ.NovaHodnota Is Nothing Then Throw
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Cancel leaves mPZ as it was assigned.
    ''' </summary>
    Private Sub GlassButton2_Click(sender As Object, e As EventArgs) Handles GlassButton2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the advanced-feature dialog with the current mask, and writes the result back only
    ''' when that dialog returns OK.
    ''' </summary>
    Private Sub GlassButton3_Click(sender As Object, e As EventArgs) Handles GlassButton3.Click
        Using dlg As New OpenAdvancedFeatures
            With dlg
                .Maska = TextBox6.Text

                ' The mode is chosen from the type text that Load copied from mPZ.Type; other
                ' types leave Mode as the dialog sets it.
                Select Case TextBox3.Text
                    Case Metadata.T_Date
                        .Mode = OpenAdvancedFeatures.Rezimy.Datum
                    Case Metadata.T_String
                        .Mode = OpenAdvancedFeatures.Rezimy.Text
                End Select

                .Hodnota = TextBox6.Text
                If Not .ShowDialog() = Windows.Forms.DialogResult.OK Then Return
                TextBox6.Text = .Hodnota
            End With
        End Using
    End Sub

    Private Sub EditModification_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim AFisON As Boolean = False

        Try
            'Vyplnění informací
            AFisON = Not mPZ.AdvancedFeature Is Nothing
            TextBox1.Text = mPZ.Tag
            TextBox2.Text = mPZ.Nazev
            TextBox3.Text = mPZ.Type
            ' The old value is shown as text formatted according to its type.
            TextBox4.Text = Metadata.GetStringValue(mPZ.StaraHodnota, mPZ.Type)
            If AFisON Then TextBox6.Text = mPZ.AdvancedFeature
            TextBox6.Enabled = AFisON
            CheckBox1.Checked = AFisON

            ' The editor goes into the "New value:" row, in the column and size of the old value.
            editLocation = New Point(TextBox4.Left, Label5.Top - 3)
            editSize = TextBox4.Size
            ' A removal gets no editor; see GetNewValue for how OK then keeps the value Nothing.
            If Not mPZ.NovaHodnota Is Nothing Then
                CreateSetEditControl(Me, mdr, mPZ.NovaHodnota, editLocation, editSize, AFisON)
            End If

            Vzhled()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Funkce slouží k vytvoření, nastavení a přiřazení editovacího ovládacího prvku v závislosti na typu
    ''' </summary>
    ''' <param name="ParentControl">Rodičovský ovládací prvek</param>
    ''' <param name="MDR">Neměnná třída MetadatovýRadek, pro definování typu</param>
    ''' <param name="NovaHodnota">Objekt obsahující novou hodnotu pokud existuje</param>
    ''' <param name="MyLocation">Pozice kam ma kontrolka přijít</param>
    ''' <param name="MySize">Velikost vytvářeného prvku</param>
    ''' <remarks>Pokud NovaHodnota je specifikovaná, tak je vhozená do objektu Metadata.MD_row.ValueNew, pokud není do entity Metadata.MD_row.Value
    ''' </remarks>
    Private Sub CreateSetEditControl(ByVal ParentControl As Control, ByVal MDR As Metadata.MD_row, ByVal NovaHodnota As Object, ByVal MyLocation As Point, ByVal MySize As Size, ByVal AFisON As Boolean)
        Dim ctrl As Control = Nothing

        Try
            ' Load calls this only with a non-Nothing value, so from there the branches below that
            ' test ValueNew always take the ValueNew side.
            MDR.ValueNew = NovaHodnota

            ' Each branch adds one control to ParentControl; every branch except T_Undefined also
            ' sets editMode.
            Select Case MDR.Type
                Case Metadata.T_Date, Metadata.T_Time
                    editMode = OvladaciPrvky.EditovaciMod.DatumEdit
                    editControl_dtp = New DateTimePicker()
                    ParentControl.Controls.Add(editControl_dtp)
                    With editControl_dtp
                        .Name = "dtp_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        .Format = DateTimePickerFormat.Custom
                        ' The picker shows dates in the colon-separated form used by EXIF date
                        ' text.
                        .CustomFormat = "yyyy:MM:dd HH:mm:ss"
                        .DropDownAlign = LeftRightAlignment.Right
                        If MDR.ValueNew Is Nothing Then
                            .Value = CDate(MDR.Value)
                        Else
                            ' With an advanced feature, the shown value comes from
                            ' funkce.ProcessAFValue and the picker is disabled, so the user cannot
                            ' type over it.
                            If AFisON Then
                                .Value = CDate(funkce.ProcessAFValue(mPZ, "", Nothing))
                            Else
                                .Value = CDate(MDR.ValueNew)
                            End If
                        End If
                    End With

                    editControl_dtp.Enabled = Not AFisON

                    'Incializace TextBoxu
                Case Metadata.T_String, Metadata.T_Short, Metadata.T_Long, Metadata.T_Rational, Metadata.T_SRational, Metadata.T_GPSRational, Metadata.T_Comment
                    ' The mode decides how GetNewValue converts the text: rationals, GPS and
                    ' comment are parsed, while string, short and long stay plain text.
                    Select Case MDR.Type
                        Case Metadata.T_Rational, Metadata.T_SRational
                            editMode = OvladaciPrvky.EditovaciMod.RationalEdit
                        Case Metadata.T_GPSRational
                            editMode = OvladaciPrvky.EditovaciMod.GPSedit
                        Case Metadata.T_Comment
                            editMode = OvladaciPrvky.EditovaciMod.CommentEdit
                        Case Else
                            editMode = OvladaciPrvky.EditovaciMod.TextEdit
                    End Select

                    editControl_tb = New TextBox()
                    ParentControl.Controls.Add(editControl_tb)
                    With editControl_tb
                        .Name = "tb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        .TextAlign = HorizontalAlignment.Right
                        If AFisON Then
                            .Text = CStr(funkce.ProcessAFValue(mPZ, "", Nothing))
                        Else
                            .Text = Metadata.GetStringValue(MDR)
                        End If
                    End With

                    editControl_tb.ReadOnly = AFisON

                ' The raw byte value goes into Tag and is returned unchanged by GetNewValue; the
                ' text shows its formatted form.
                Case Metadata.T_Byte
                    editMode = OvladaciPrvky.EditovaciMod.ByteEdit
                    editControl_btn = New Glass.GlassButton()
                    ParentControl.Controls.Add(editControl_btn)
                    With editControl_btn
                        .Name = "btn_edit_byte"
                        .ForeColor = Color.Black
                        .BackColor = Color.DarkCyan
                        .GlowColor = Color.PowderBlue
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        ' Unlike the other editors, this button is anchored without Right, so it
                        ' keeps its width when the form is resized.
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top
                        If MDR.ValueNew Is Nothing Then
                            .Tag = MDR.Value
                        Else
                            .Tag = MDR.ValueNew
                        End If
                        .Text = Metadata.GetStringValue(MDR)
                        ToolTip1.SetToolTip(editControl_btn, My.Resources.EXIFeditor.ByteEditor_btn)
                    End With
                    editControl_btn.Enabled = Not AFisON

                ' Undefined values are only displayed, in a read-only box, and editMode keeps
                ' whatever value it already had.
                Case Metadata.T_Undefined
                    editControl_tb = New TextBox()
                    ParentControl.Controls.Add(editControl_tb)
                    With editControl_tb
                        .Name = "tb_edit"
                        .Visible = True
                        .Location = MyLocation
                        .Size = MySize
                        .Anchor = AnchorStyles.Left Or AnchorStyles.Top
                        .Text = Metadata.GetStringValue(MDR)
                        .ReadOnly = True
                        .TextAlign = HorizontalAlignment.Right
                    End With

            End Select

        Catch ex As Exception
            ' Removes and disposes whichever editor was created before the failure. With the
            ' fields reset to Nothing, a later OK makes GetNewValue fail and, when a new value
            ' exists, show that error.
            For Each c As Control In New Control() {editControl_dtp, editControl_tb, editControl_btn}
                If Not c Is Nothing Then
                    ParentControl.Controls.Remove(c)
                    c.Dispose()
                End If
            Next
            editControl_dtp = Nothing
            editControl_tb = Nothing
            editControl_btn = Nothing
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the advanced-feature button only when the change has one, and picks the icon from
    ''' which of the two values exist.
    ''' </summary>
    Private Sub Vzhled()
        'Pokud není AF, tak to neukazovat

        GlassButton3.Visible = Not mPZ.AdvancedFeature Is Nothing

        'Změna ikonky
        If mPZ.NovaHodnota Is Nothing Then
            PictureBox1.Image = My.Resources.minus_32px
        ElseIf mPZ.StaraHodnota Is Nothing Then
            PictureBox1.Image = My.Resources.edit_add_32px
        Else
            PictureBox1.Image = My.Resources.edit_32px
        End If
    End Sub

End Class
