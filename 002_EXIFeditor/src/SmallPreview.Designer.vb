<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SmallPreview
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.obrazek = New System.Windows.Forms.PictureBox()
        Me.nazev = New System.Windows.Forms.Label()
        CType(Me.obrazek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'obrazek
        '
        Me.obrazek.BackColor = System.Drawing.Color.White
        Me.obrazek.Dock = System.Windows.Forms.DockStyle.Fill
        Me.obrazek.Location = New System.Drawing.Point(0, 0)
        Me.obrazek.Name = "obrazek"
        Me.obrazek.Size = New System.Drawing.Size(298, 181)
        Me.obrazek.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.obrazek.TabIndex = 0
        Me.obrazek.TabStop = False
        '
        'nazev
        '
        Me.nazev.BackColor = System.Drawing.SystemColors.Info
        Me.nazev.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.nazev.Location = New System.Drawing.Point(0, 181)
        Me.nazev.Name = "nazev"
        Me.nazev.Size = New System.Drawing.Size(298, 17)
        Me.nazev.TabIndex = 1
        Me.nazev.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.nazev.Visible = False
        '
        'SmallPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.obrazek)
        Me.Controls.Add(Me.nazev)
        Me.Name = "SmallPreview"
        Me.Size = New System.Drawing.Size(300, 200)
        Me.Visible = False
        CType(Me.obrazek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents obrazek As System.Windows.Forms.PictureBox
    Friend WithEvents nazev As System.Windows.Forms.Label

End Class
