''' <summary>
''' Edits a rational metadata value that is packed in a ULong, using two text boxes for the
''' numerator and the denominator. The Value setter unpacks the number into the boxes. Their
''' TextChanged handler packs the text back into CurrentValue and raises ValueChanged. hasChanged
''' compares CurrentValue against the first nonzero value that was assigned.
''' </summary>
Public Class edit_rational
    ''' <summary>
    ''' Zero means no baseline has been recorded yet, so an assigned 0 leaves it open and the next
    ''' value set becomes the original.
    ''' </summary>
    Private OriginalValue As ULong = 0
    Private CurrentValue As ULong
    Private CurrentValueRational As EXIFeditor.Metadata.Rational
    Event ValueChanged(ByVal sender As Object)

    Public ReadOnly Property ValueDouble As Double
        Get
            Return EXIFeditor.Metadata.GetRationalDouble(CurrentValue)
        End Get
    End Property

    Public ReadOnly Property hasChanged As Boolean
        Get
            Return OriginalValue <> CurrentValue
        End Get
    End Property

    Public Property Value As ULong
        Get
            Return CurrentValue
        End Get
        Set(value As ULong)
            If OriginalValue = 0 Then
                OriginalValue = value
            End If
            CurrentValue = value
            CurrentValueRational = EXIFeditor.Metadata.GetRational(BitConverter.GetBytes(value))
            ' Writing either box can fire calculate, so CurrentValue is rebuilt from the text and
            ' ValueChanged may be raised inside this setter, the first time with the new numerator
            ' beside the old denominator.
            TextBox1.Text = CurrentValueRational.Numerator
            TextBox2.Text = CurrentValueRational.Denominator
        End Set
    End Property


    Private Sub TextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged
        calculate()
    End Sub

    Private Sub calculate()
        ' Invalid or out-of-range text or a denominator of "0" leaves CurrentValue at its last
        ' valid value and raises nothing.
        If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) And TextBox2.Text <> "0" Then
            Try
                ' A number too large for Integer throws OverflowException here, and the catch
                ' returns before the event.
                CurrentValue = EXIFeditor.Metadata.GetRationalFromString(CType(TextBox1.Text, Integer) & "/" & CType(TextBox2.Text, Integer))
            Catch ex As OverflowException
                Return
            End Try
            RaiseEvent ValueChanged(Me)
        End If
    End Sub

End Class
