''' <summary>
''' Shows the Flickr page at WebURL where the user allows the application; OK once allowed.
''' </summary>
Public Class flickr_dialog

    Public Property WebURL As String = ""

    Private Sub flickr_dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        url_lbl.Text = WebURL
        Try
            WebBrowser1.Navigate(WebURL)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
