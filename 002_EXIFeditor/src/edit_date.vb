Public Class edit_date

    Public Property Value As Date
        Get
            Return DateTimePicker1.Value
        End Get
        Set(value As Date)
            ' A date the picker cannot show (e.g. an empty tag, year 1) leaves the picker's own
            ' value, instead of throwing before the caller sets Tag.
            If value >= DateTimePicker1.MinDate And value <= DateTimePicker1.MaxDate Then
                DateTimePicker1.Value = value
            End If
        End Set
    End Property

End Class
