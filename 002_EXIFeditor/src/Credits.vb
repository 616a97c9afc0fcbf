''' <summary>
''' Lists the third-party components the program is built with. Shown modal from the Help menu.
''' </summary>
Public Class Credits

End Class
