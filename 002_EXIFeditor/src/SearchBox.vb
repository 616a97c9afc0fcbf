Namespace Global
    ''' <summary>
    ''' Search field: raises Hledej with the typed text on Enter or the button, and also on every
    ''' change of the text when HledejPriZadavani is set.
    ''' </summary>
    Public Class SearchBox
        Public Event Hledej(ByVal SearchString As String)

        Public Property HledejPriZadavani As Boolean = False

        ''' <summary>
        ''' True while the box holds no text.
        ''' </summary>
        Public ReadOnly Property stav_prazdny As Boolean
            Get
                Return TextBox1.Text = ""
            End Get
        End Property

        Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
            If HledejPriZadavani Then RaiseEvent Hledej(TextBox1.Text)
        End Sub

        Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
            RaiseEvent Hledej(TextBox1.Text)
        End Sub

        ''' <summary>
        ''' Enter searches here instead of reaching the form's default button.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                RaiseEvent Hledej(TextBox1.Text)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

    End Class
End Namespace
