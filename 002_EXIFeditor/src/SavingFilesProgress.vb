''' <summary>
''' Progress window for writing the change queue to the files (Form1.SaveChanges).
''' </summary>
Public Class SavingFilesProgress

End Class
