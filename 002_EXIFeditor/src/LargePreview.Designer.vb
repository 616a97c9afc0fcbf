Partial Class LargePreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pict As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LargePreview))
        Me.pict = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pict, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pict
        '
        Me.pict.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pict.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.pict, "pict")
        Me.pict.Name = "pict"
        Me.pict.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pict, resources.GetString("pict.ToolTip"))
        '
        'LargePreview
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pict)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LargePreview"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.pict, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
