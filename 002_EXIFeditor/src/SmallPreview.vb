''' <summary>
''' Hover thumbnail of a photo: the caller sets obrazek.Image, filename, Location and Visible.
''' Hosts find it by its Name "SmallPreview".
''' </summary>
Public Class SmallPreview

    Public Property filename As String
        Get
            Return nazev.Text
        End Get
        Set(ByVal value As String)
            nazev.Text = value
            nazev.Visible = Not String.IsNullOrEmpty(value)
        End Set
    End Property

End Class
