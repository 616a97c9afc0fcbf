''' <summary>
''' Wizard page control: by how much and in which direction the photo dates are shifted.
''' </summary>
Public Class wizard_shift_date

    Public ReadOnly Property Value As funkce.PosunCasu_Structure
        Get
            Dim posun As New funkce.PosunCasu_Structure
            With posun
                .MoveForward = forward_rb.Checked
                .Year = year_nud.Value
                .Month = month_nud.Value
                .Day = day_nud.Value
                .Hour = hour_nud.Value
                .Minute = minute_nud.Value
                .Second = second_nud.Value
            End With
            Return posun
        End Get
    End Property

End Class
