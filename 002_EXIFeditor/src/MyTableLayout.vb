''' <summary>
''' A table layout panel with double buffering switched on from the moment it is built.
''' </summary>
Public Class MyTableLayout
    Inherits TableLayoutPanel
    Public Sub New()
        MyBase.DoubleBuffered = True
    End Sub
End Class
