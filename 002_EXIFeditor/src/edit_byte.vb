''' <summary>
''' Shows a byte value as hex; the button opens ByteEditor to change it.
''' </summary>
Public Class edit_byte
    Private CurrentValue() As Byte = Nothing

    Public Property Value As Byte()
        Get
            Return CurrentValue
        End Get
        Set(value As Byte())
            CurrentValue = value
            TextBox1.Text = ByteEditor.HexText(value)
        End Set
    End Property

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Using frm As New ByteEditor
            frm.Value = CurrentValue
            ' On Cancel the value stays as it was.
            If frm.ShowDialog(Me) = DialogResult.OK Then Value = frm.Value
        End Using
    End Sub

End Class
