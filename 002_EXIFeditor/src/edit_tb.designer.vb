<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class edit_tb
    Inherits System.Windows.Forms.UserControl

    'UserControl esbascov Dispose pro vyens seznamu komponent.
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

    'Vyaduje Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'POZNMKA: Nsledujc procedura je vyadovna Windows Form Designeru
    'Mete ji upravovat pomoc Windows Form Designeru. 
    'Pomoc editoru kdu ji neupravujte.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'edit_tb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Name = "edit_tb"
        Me.Size = New System.Drawing.Size(220, 30)
        Me.ResumeLayout(False)

    End Sub

End Class
