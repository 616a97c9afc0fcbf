''' <summary>
''' Edits one GPS coordinate as degrees, minutes and seconds. Value is the positive decimal
''' degree (the hemisphere is a separate Ref tag), e.g. 50° 5' 15" is 50.0875.
''' </summary>
Public Class edit_GPS
    Private CurrentValue As Double = 0

    Public Property Value As Double
        Get
            Return CurrentValue
        End Get
        Set(value As Double)
            ' Split as Metadata.GetGPSObject does: whole degrees, whole minutes, seconds to two
            ' decimals. Filling the boxes recalculates CurrentValue from the text.
            Dim Deg As Double = Math.Floor(value)
            Dim Min As Double = Math.Floor((value - Deg) * 60)
            TextBox1.Text = CStr(Deg)
            TextBox2.Text = CStr(Min)
            TextBox3.Text = CStr(Math.Round((value - Deg - (Min / 60)) * 3600, 2))
            CurrentValue = value
        End Set
    End Property

    Private Sub TextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged
        ' Text that is not a number leaves the last valid value.
        If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) And IsNumeric(TextBox3.Text) Then
            CurrentValue = CDbl(TextBox1.Text) + CDbl(TextBox2.Text) / 60 + CDbl(TextBox3.Text) / 3600
        End If
    End Sub

End Class
