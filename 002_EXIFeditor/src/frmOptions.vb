''' <summary>
''' Program options: the user settings the program reads that no other window edits. OK saves
''' them; a change of the Explorer verb is written at once through funkce.RegisterContextMenu.
''' </summary>
Public Class frmOptions

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBox1.Checked = My.Settings.EditUnspecifiedAsByte
        ' The stored encoding name is matched upper-cased and trimmed against the list items;
        ' IndexOf gives -1 when none matches, and Math.Max turns that into 0, so an unknown or
        ' blank setting selects the first item.
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.Items.IndexOf(My.Settings.UserCommentEncoding.ToUpper.Trim))
        ' Clamped into the control's range, because setting Value outside Minimum to Maximum
        ' throws.
        NumericUpDown1.Value = Math.Min(NumericUpDown1.Maximum, Math.Max(NumericUpDown1.Minimum, My.Settings.MaxRecentFiles))
        Panel1.BackColor = My.Settings.PreviewBackgroundColor
        CheckBox2.Text = String.Format("Add ""{0}"" to the Explorer menu of JPEG files", My.Settings.ContextMenuLabel)
        CheckBox2.Checked = My.Settings.RegisterContextMenu
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ColorDialog1.Color = Panel1.BackColor
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            Panel1.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Read before the settings are overwritten below, since afterwards the stored flag equals
        ' the check box and the change could no longer be seen.
        Dim verbChanged As Boolean = (CheckBox2.Checked <> My.Settings.RegisterContextMenu)

        My.Settings.EditUnspecifiedAsByte = CheckBox1.Checked
        My.Settings.UserCommentEncoding = ComboBox1.Text
        My.Settings.MaxRecentFiles = CInt(NumericUpDown1.Value)
        My.Settings.PreviewBackgroundColor = Panel1.BackColor
        My.Settings.RegisterContextMenu = CheckBox2.Checked
        My.Settings.Save()

        ' The preview already on screen takes the new colour at once.
        basicWindow.nahled.BackColor = My.Settings.PreviewBackgroundColor

        ' Registration runs after Save and only when the tick changed; a failure only shows its
        ' message.
        If verbChanged Then
            Try
                funkce.RegisterContextMenu()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

End Class
