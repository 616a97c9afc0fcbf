''' <summary>
''' Asks whether to export or import tags; RadioButton1 = export, read after OK.
''' </summary>
Public Class ExportImportDialog

End Class
