<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileRenameCtrl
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileRenameCtrl))
		Me.TextBox2 = New System.Windows.Forms.TextBox()
		Me.TextBox3 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.FlatComboBox2 = New GroupedComboBox()
		Me.FlatComboBox1 = New GroupedComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.GlassButton2 = New Glass.GlassButton()
		Me.GlassButton1 = New Glass.GlassButton()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'TextBox2
		'
		resources.ApplyResources(Me.TextBox2, "TextBox2")
		Me.TextBox2.Name = "TextBox2"
		'
		'TextBox3
		'
		resources.ApplyResources(Me.TextBox3, "TextBox3")
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.ReadOnly = True
		'
		'Label3
		'
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.Name = "Label3"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'FlatComboBox2
		'
		resources.ApplyResources(Me.FlatComboBox2, "FlatComboBox2")
		Me.FlatComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.FlatComboBox2.FormattingEnabled = True
		Me.FlatComboBox2.Name = "FlatComboBox2"
		'
		'FlatComboBox1
		'
		resources.ApplyResources(Me.FlatComboBox1, "FlatComboBox1")
		Me.FlatComboBox1.DisplayMember = "Text"
		Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.FlatComboBox1.FormattingEnabled = True
		Me.FlatComboBox1.Name = "FlatComboBox1"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'GlassButton2
		'
		resources.ApplyResources(Me.GlassButton2, "GlassButton2")
		Me.GlassButton2.BackColor = System.Drawing.Color.Orange
		Me.GlassButton2.ForeColor = System.Drawing.Color.Black
		Me.GlassButton2.GlowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.GlassButton2.Image = Global.EXIFeditor.My.Resources.Resources.add161
		Me.GlassButton2.Name = "GlassButton2"
		'
		'GlassButton1
		'
		resources.ApplyResources(Me.GlassButton1, "GlassButton1")
		Me.GlassButton1.BackColor = System.Drawing.Color.Orange
		Me.GlassButton1.ForeColor = System.Drawing.Color.Black
		Me.GlassButton1.GlowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.GlassButton1.Image = Global.EXIFeditor.My.Resources.Resources.add161
		Me.GlassButton1.Name = "GlassButton1"
		'
		'Label4
		'
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.Name = "Label4"
		'
		'Label5
		'
		resources.ApplyResources(Me.Label5, "Label5")
		Me.Label5.ForeColor = System.Drawing.Color.Goldenrod
		Me.Label5.Name = "Label5"
		'
		'FileRenameCtrl
		'
		Me.Controls.Add(Me.FlatComboBox2)
		Me.Controls.Add(Me.FlatComboBox1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.GlassButton2)
		Me.Controls.Add(Me.GlassButton1)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Name = "FileRenameCtrl"
		resources.ApplyResources(Me, "$this")
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents FlatComboBox2 As GroupedComboBox
	Friend WithEvents FlatComboBox1 As GroupedComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GlassButton2 As Glass.GlassButton
	Friend WithEvents GlassButton1 As Glass.GlassButton
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
