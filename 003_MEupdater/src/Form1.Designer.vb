<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Wizard1 = New Gui.Wizard.Wizard
        Me.WizardPage2 = New Gui.Wizard.WizardPage
        Me.GlassButton1 = New Glass.GlassButton
        Me.status = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.WizardPage3 = New Gui.Wizard.WizardPage
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.last = New Gui.Wizard.WizardPage
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.finish_label = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.WizardPage1 = New Gui.Wizard.WizardPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Wizard1.SuspendLayout()
        Me.WizardPage2.SuspendLayout()
        Me.WizardPage3.SuspendLayout()
        Me.last.SuspendLayout()
        Me.WizardPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        Me.Wizard1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Wizard1.Controls.Add(Me.WizardPage1)
        Me.Wizard1.Controls.Add(Me.WizardPage2)
        Me.Wizard1.Controls.Add(Me.WizardPage3)
        Me.Wizard1.Controls.Add(Me.last)
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Wizard1.Location = New System.Drawing.Point(146, 12)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New Gui.Wizard.WizardPage() {Me.WizardPage1, Me.WizardPage2, Me.WizardPage3, Me.last})
        Me.Wizard1.Size = New System.Drawing.Size(407, 286)
        Me.Wizard1.TabIndex = 0
        '
        'WizardPage2
        '
        Me.WizardPage2.Controls.Add(Me.GlassButton1)
        Me.WizardPage2.Controls.Add(Me.status)
        Me.WizardPage2.Controls.Add(Me.Label5)
        Me.WizardPage2.Controls.Add(Me.ProgressBar1)
        Me.WizardPage2.Controls.Add(Me.Label3)
        Me.WizardPage2.Controls.Add(Me.Label4)
        Me.WizardPage2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage2.IsFinishPage = False
        Me.WizardPage2.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage2.Name = "WizardPage2"
        Me.WizardPage2.Size = New System.Drawing.Size(407, 238)
        Me.WizardPage2.TabIndex = 2
        '
        'GlassButton1
        '
        Me.GlassButton1.BackColor = System.Drawing.Color.CornflowerBlue
        Me.GlassButton1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GlassButton1.ForeColor = System.Drawing.Color.Black
        Me.GlassButton1.Location = New System.Drawing.Point(319, 199)
        Me.GlassButton1.Name = "GlassButton1"
        Me.GlassButton1.Size = New System.Drawing.Size(75, 27)
        Me.GlassButton1.TabIndex = 8
        Me.GlassButton1.Text = "Locate..."
        Me.GlassButton1.Visible = False
        '
        'status
        '
        Me.status.Location = New System.Drawing.Point(6, 170)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(304, 56)
        Me.status.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Progress"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.SkyBlue
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 133)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(385, 23)
        Me.ProgressBar1.TabIndex = 5
        Me.ProgressBar1.Value = 50
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(331, 31)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Downloading update..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.DarkGray
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(236, 32)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Check updates"
        '
        'WizardPage3
        '
        Me.WizardPage3.Controls.Add(Me.LinkLabel1)
        Me.WizardPage3.Controls.Add(Me.Label7)
        Me.WizardPage3.Controls.Add(Me.Label8)
        Me.WizardPage3.Controls.Add(Me.ProgressBar2)
        Me.WizardPage3.Controls.Add(Me.Label9)
        Me.WizardPage3.Controls.Add(Me.Label10)
        Me.WizardPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage3.IsFinishPage = False
        Me.WizardPage3.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage3.Name = "WizardPage3"
        Me.WizardPage3.Size = New System.Drawing.Size(407, 238)
        Me.WizardPage3.TabIndex = 4
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 213)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(176, 13)
        Me.LinkLabel1.TabIndex = 13
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Some errors occured during update"
        Me.LinkLabel1.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 170)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(304, 56)
        Me.Label7.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Progress"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.ForeColor = System.Drawing.Color.SkyBlue
        Me.ProgressBar2.Location = New System.Drawing.Point(9, 133)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(385, 23)
        Me.ProgressBar2.TabIndex = 10
        Me.ProgressBar2.Value = 20
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(331, 31)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Updating files..."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.DarkGray
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(236, 32)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Check updates"
        '
        'last
        '
        Me.last.Controls.Add(Me.CheckBox1)
        Me.last.Controls.Add(Me.finish_label)
        Me.last.Controls.Add(Me.Label6)
        Me.last.Dock = System.Windows.Forms.DockStyle.Fill
        Me.last.IsFinishPage = False
        Me.last.Location = New System.Drawing.Point(0, 0)
        Me.last.Name = "last"
        Me.last.Size = New System.Drawing.Size(407, 238)
        Me.last.TabIndex = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(9, 100)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Launch MetaEditor"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'finish_label
        '
        Me.finish_label.Location = New System.Drawing.Point(6, 55)
        Me.finish_label.Name = "finish_label"
        Me.finish_label.Size = New System.Drawing.Size(331, 31)
        Me.finish_label.TabIndex = 5
        Me.finish_label.Text = "Updated done. Press Finish button to close wizard."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.DarkGray
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(236, 32)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Check updates"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.Label2)
        Me.WizardPage1.Controls.Add(Me.Label1)
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.IsFinishPage = False
        Me.WizardPage1.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Size = New System.Drawing.Size(407, 238)
        Me.WizardPage1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(331, 137)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.DarkGray
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(236, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Check updates"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 192)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(565, 310)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MetaEditor updater"
        Me.Wizard1.ResumeLayout(False)
        Me.WizardPage2.ResumeLayout(False)
        Me.WizardPage2.PerformLayout()
        Me.WizardPage3.ResumeLayout(False)
        Me.WizardPage3.PerformLayout()
        Me.last.ResumeLayout(False)
        Me.last.PerformLayout()
        Me.WizardPage1.ResumeLayout(False)
        Me.WizardPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Wizard1 As Gui.Wizard.Wizard
    Friend WithEvents WizardPage1 As Gui.Wizard.WizardPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WizardPage2 As Gui.Wizard.WizardPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents status As System.Windows.Forms.Label
    Friend WithEvents last As Gui.Wizard.WizardPage
    Friend WithEvents finish_label As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GlassButton1 As Glass.GlassButton
    Friend WithEvents WizardPage3 As Gui.Wizard.WizardPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
