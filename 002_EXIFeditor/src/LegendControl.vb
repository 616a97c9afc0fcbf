''' <summary>
''' Status icon legend; items and icons come from resources.
''' </summary>
Public Class LegendControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
