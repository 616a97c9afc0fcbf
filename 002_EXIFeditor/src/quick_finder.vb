''' <summary>
''' Small modeless find box over the tag list of the main window. Form1 keeps one instance and
''' reads Filtr while its filter is on; every change of the text is passed to Form1.ZmenaFiltru,
''' and an empty text turns the filter off.
''' </summary>
Public Class quick_finder

    Private m_filtr As String = ""

    Public ReadOnly Property Filtr() As String
        Get
            Return m_filtr
        End Get
    End Property

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        m_filtr = TextBox1.Text
        basicWindow.ZmenaFiltru(m_filtr)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TextBox1.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Hide()
    End Sub

    ' Form1 creates this window once and calls Show again on every click, so closing only hides it.
    Private Sub quick_finder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
