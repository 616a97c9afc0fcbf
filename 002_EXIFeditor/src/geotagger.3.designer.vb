Partial Class geotagger
    Inherits System.Windows.Forms.Form

End Class
