''' <summary>
''' Builds an advanced-feature mask in the form funkce.ProcessAFValue reads: a date shift ($DA
''' forward, $DS back, from the AF_date_shift_pattern_* settings) or a text mask ($SAA add after,
''' $SAB add before, $SR replace, $SCU upper case, $SCL lower case, $SM macro text). The last
''' choices are kept in the AF_* settings.
''' </summary>
Public Class OpenAdvancedFeatures
    Public Enum Rezimy
        Datum
        Text
    End Enum

    Public Property Mode As Rezimy = Rezimy.Datum
    ''' <summary>
    ''' The current mask, shown in the controls when it is one of the masks above.
    ''' </summary>
    Public Property Maska As String = ""
    ''' <summary>
    ''' In: the tag's current value, shown with the result of the mask. After OK: the new mask.
    ''' </summary>
    Public Property Hodnota As String = ""

    Private PuvodniHodnota As String = ""
    Private Nacteno As Boolean = False

    Private Sub OpenAdvancedFeatures_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim makra As New AF_macros
        Dim uzel As TreeNode
        Dim seznam As ArrayList

        PuvodniHodnota = Hodnota
        GroupBox1.Visible = (Mode = Rezimy.Datum)
        GroupBox2.Visible = (Mode = Rezimy.Text)

        For Each typ As AF_macros.TypMakra In [Enum].GetValues(GetType(AF_macros.TypMakra))
            uzel = TreeView1.Nodes.Add(makra.GetTypeString(typ))
            seznam = makra.GetMacroListByType(typ)
            seznam.Sort()
            For Each s As String In seznam
                uzel.Nodes.Add(s)
            Next
        Next
        TreeView1.ExpandAll()
        TreeView1.Nodes(0).EnsureVisible()

        ' The last used choices first; an existing mask then overrides them.
        With My.Settings
            RadioButton2.Checked = (.AF_date_mode = 1)
            NumericUpDown1.Value = .AF_date_years
            NumericUpDown2.Value = .AF_date_months
            NumericUpDown3.Value = .AF_date_days
            NumericUpDown4.Value = .AF_date_hours
            NumericUpDown5.Value = .AF_date_minutes
            NumericUpDown6.Value = .AF_date_seconds
            CheckBox1.Checked = .AF_date_apply_to_all
            ComboBox1.SelectedIndex = .AF_append_after
            TextBox1.Text = .AF_append_string
            TextBox2.Text = .AF_replace_string1
            TextBox3.Text = .AF_replace_string2
            TextovaVolba(.AF_text_mode).Checked = True
        End With
        If Maska IsNot Nothing AndAlso Maska.StartsWith("<<$") Then NastavitZMasky(Maska)

        Nacteno = True
        Nahled()
    End Sub

    ''' <summary>
    ''' The text choices in the order of setting AF_text_mode (0 add, 1 replace, 2 upper, 3 lower,
    ''' 4 macro).
    ''' </summary>
    Private Function TextovaVolba(ByVal i As Integer) As RadioButton
        Return {RadioButton3, RadioButton4, RadioButton5, RadioButton6, RadioButton7}(i)
    End Function

    ''' <summary>
    ''' Splits the mask as ProcessAFValue does. A mask of another form leaves the controls as
    ''' they are.
    ''' </summary>
    Private Sub NastavitZMasky(ByVal m As String)
        Try
            Dim casti() As String = m.Substring(2, m.IndexOf(">>") - 2).Split(";"c)
            Select Case casti(0)
                Case "$DA", "$DS"
                    RadioButton1.Checked = (casti(0) = "$DA")
                    RadioButton2.Checked = (casti(0) = "$DS")
                    NumericUpDown1.Value = funkce.CisloMezi(casti(2), "", "y")
                    NumericUpDown2.Value = funkce.CisloMezi(casti(2), "y", "M")
                    NumericUpDown3.Value = funkce.CisloMezi(casti(2), "M", "d")
                    NumericUpDown4.Value = funkce.CisloMezi(casti(2), "d", "h")
                    NumericUpDown5.Value = funkce.CisloMezi(casti(2), "h", "m")
                    NumericUpDown6.Value = funkce.CisloMezi(casti(2), "m", "s")
                Case "$SAA", "$SAB"
                    RadioButton3.Checked = True
                    ComboBox1.SelectedIndex = If(casti(0) = "$SAB", 1, 0)
                    TextBox1.Text = casti(2).Trim(Chr(34))
                Case "$SR"
                    RadioButton4.Checked = True
                    TextBox2.Text = casti(2).Trim(Chr(34))
                    TextBox3.Text = casti(3).Trim(Chr(34))
                Case "$SCU"
                    RadioButton5.Checked = True
                Case "$SCL"
                    RadioButton6.Checked = True
                Case "$SM"
                    RadioButton7.Checked = True
                    TextBox4.Text = casti(1)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Function NovaMaska() As String
        If Mode = Rezimy.Datum Then
            Return String.Format(If(RadioButton2.Checked, My.Settings.AF_date_shift_pattern_back, My.Settings.AF_date_shift_pattern_forward), "",
                                 CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value), CInt(NumericUpDown3.Value),
                                 CInt(NumericUpDown4.Value), CInt(NumericUpDown5.Value), CInt(NumericUpDown6.Value))
        End If
        If RadioButton3.Checked Then Return String.Format("<<{0};"""";""{1}"">>", If(ComboBox1.SelectedIndex = 1, "$SAB", "$SAA"), TextBox1.Text)
        If RadioButton4.Checked Then Return String.Format("<<$SR;"""";""{0}"";""{1}"">>", TextBox2.Text, TextBox3.Text)
        If RadioButton5.Checked Then Return "<<$SCU>>"
        If RadioButton6.Checked Then Return "<<$SCL>>"
        Return String.Format("<<$SM;{0}>>", TextBox4.Text)
    End Function

    ''' <summary>
    ''' Shows the mask and what it makes of the current value.
    ''' </summary>
    Private Sub Nahled()
        Dim puvodni As Object = PuvodniHodnota
        Dim d As Date
        Dim vysledek As Object
        If Mode = Rezimy.Datum AndAlso Date.TryParseExact(PuvodniHodnota, "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then puvodni = d
        vysledek = funkce.ProcessAFValue(New PopisZmen("", "", "", puvodni, puvodni, NovaMaska()))
        If TypeOf vysledek Is Date Then vysledek = CDate(vysledek).ToString("yyyy:MM:dd HH:mm:ss")
        Label9.Text = String.Format("{0}   ->   {1}", PuvodniHodnota, vysledek)
        TextBox5.Text = NovaMaska()
    End Sub

    Private Sub Zmena(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged,
            RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged,
            NumericUpDown1.ValueChanged, NumericUpDown2.ValueChanged, NumericUpDown3.ValueChanged,
            NumericUpDown4.ValueChanged, NumericUpDown5.ValueChanged, NumericUpDown6.ValueChanged,
            ComboBox1.SelectedIndexChanged, TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged
        If Nacteno Then Nahled()
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        ' Only macro names (not their group nodes) are inserted, at the cursor of the macro text.
        If e.Node.Parent Is Nothing Then Exit Sub
        RadioButton7.Checked = True
        TextBox4.SelectedText = e.Node.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Hodnota = NovaMaska()
        Maska = Hodnota
        With My.Settings
            .AF_date_mode = If(RadioButton2.Checked, 1, 0)
            .AF_date_years = NumericUpDown1.Value
            .AF_date_months = NumericUpDown2.Value
            .AF_date_days = NumericUpDown3.Value
            .AF_date_hours = NumericUpDown4.Value
            .AF_date_minutes = NumericUpDown5.Value
            .AF_date_seconds = NumericUpDown6.Value
            .AF_date_apply_to_all = CheckBox1.Checked
            .AF_append_after = ComboBox1.SelectedIndex
            .AF_append_string = TextBox1.Text
            .AF_replace_string1 = TextBox2.Text
            .AF_replace_string2 = TextBox3.Text
            For i As Integer = 0 To 4
                If TextovaVolba(i).Checked Then .AF_text_mode = i
            Next
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
