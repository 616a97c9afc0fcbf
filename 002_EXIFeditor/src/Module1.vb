' Holds shared format masks for EXIF dates and rational values, plus app-wide references to both
' windows.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Module Module1
    Public Const MaskDate As String = "yyyy:MM:dd HH:mm:ss"
    Public Const MaskRational As String = "{0}/{1}"
    Public Const MaskRationalGPS As String = "{0}° {1}"" {2}'"

    Friend basicWindow As Form1
    Friend AboutWindow As About
End Module
