''' <summary>
''' Dialog that edits a byte array as hex pairs separated by spaces or new lines, e.g. "00 1A FF".
''' </summary>
Public Class ByteEditor
    Private mValue() As Byte = Nothing
    Private Shared ReadOnly Oddelovace() As Char = {" "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab}

    ''' <summary>
    ''' Set before ShowDialog; after OK it holds the bytes typed in the box.
    ''' </summary>
    Public Property Value As Byte()
        Get
            Return mValue
        End Get
        Set(value As Byte())
            mValue = value
            TextBox1.Text = HexText(value)
        End Set
    End Property

    ''' <summary>
    ''' {0, 26, 255} gives "00 1A FF"; Nothing gives "".
    ''' </summary>
    Public Shared Function HexText(ByVal b() As Byte) As String
        If b Is Nothing Then Return ""
        Return BitConverter.ToString(b).Replace("-", " ")
    End Function

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        Label2.Text = String.Format("{0} bytes", TextBox1.Text.Split(Oddelovace, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim bajty As New List(Of Byte)
        For Each s As String In TextBox1.Text.Split(Oddelovace, StringSplitOptions.RemoveEmptyEntries)
            Try
                bajty.Add(Convert.ToByte(s, 16))
            Catch ex As Exception
                ' A word that is not a hex byte keeps the dialog open, with the word named.
                Label2.Text = String.Format("'{0}' is not a hex byte (00-FF)", s)
                Exit Sub
            End Try
        Next
        mValue = bajty.ToArray
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
