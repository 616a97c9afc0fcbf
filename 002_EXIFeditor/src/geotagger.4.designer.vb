Imports System.Globalization
Imports System.Data.OleDb
Imports BenjaminSchroeter.GeoNames
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class geotagger
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private ci As CultureInfo = New CultureInfo("en-US")

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
