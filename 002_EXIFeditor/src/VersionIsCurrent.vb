''' <summary>
''' Tells that the version check found no newer version than the running one.
''' </summary>
Public Class VersionIsCurrent

    Private Sub VersionIsCurrent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = String.Format("You have the latest version of {0} ({1}).", My.Application.Info.ProductName, My.Application.Info.Version.ToString)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

End Class
