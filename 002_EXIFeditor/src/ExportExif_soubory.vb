''' <summary>
''' Asks which photos to work on; RadioButton1 = all photos in the list, RadioButton2 = the
''' current one. Read after OK.
''' </summary>
Public Class ExportExif_soubory

End Class
