<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileDateOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileDateOptions))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TaskPane1 = New XPExplorerBar.TaskPane()
        Me.exp_output_fld = New XPExplorerBar.Expando()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GlassButton3 = New Glass.GlassButton()
        Me.exp_date = New XPExplorerBar.Expando()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.typ_datumu = New GroupedComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.exp_rename = New XPExplorerBar.Expando()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.exp_tiff_options = New XPExplorerBar.Expando()
        Me.TiffCompression1 = New TiffCompressionControl.TIFFCompression()
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaskPane1.SuspendLayout()
        CType(Me.exp_output_fld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.exp_output_fld.SuspendLayout()
        CType(Me.exp_date, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.exp_date.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.exp_rename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.exp_rename.SuspendLayout()
        CType(Me.exp_tiff_options, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.exp_tiff_options.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TaskPane1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.wb)
        '
        'TaskPane1
        '
        resources.ApplyResources(Me.TaskPane1, "TaskPane1")
        Me.TaskPane1.Expandos.AddRange(New XPExplorerBar.Expando() {Me.exp_output_fld, Me.exp_date, Me.exp_rename, Me.exp_tiff_options})
        Me.TaskPane1.Name = "TaskPane1"
        Me.TaskPane1.UseClassicTheme()
        '
        'exp_output_fld
        '
        resources.ApplyResources(Me.exp_output_fld, "exp_output_fld")
        Me.exp_output_fld.Animate = True
        Me.exp_output_fld.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.White
        Me.exp_output_fld.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.Peru
        Me.exp_output_fld.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.Black
        Me.exp_output_fld.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Lucida Sans Unicode", 10.18868!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.exp_output_fld.CustomHeaderSettings.TitleGradient = True
        Me.exp_output_fld.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.exp_output_fld.ExpandedHeight = 180
        Me.exp_output_fld.Items.AddRange(New System.Windows.Forms.Control() {Me.RadioButton4, Me.RadioButton5, Me.CheckBox1, Me.TextBox1, Me.GlassButton3})
        Me.exp_output_fld.Name = "exp_output_fld"
        Me.exp_output_fld.TitleImage = CType(resources.GetObject("exp_output_fld.TitleImage"), System.Drawing.Image)
        '
        'RadioButton4
        '
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton4.CausesValidation = False
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Tag = "0"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.RadioButton5.CausesValidation = False
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Tag = "1"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = Global.EXIFeditor.My.MySettings.Default.FDO_do_backup
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.EXIFeditor.My.MySettings.Default, "FDO_do_backup", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        '
        'GlassButton3
        '
        resources.ApplyResources(Me.GlassButton3, "GlassButton3")
        Me.GlassButton3.BackColor = System.Drawing.Color.Orange
        Me.GlassButton3.ForeColor = System.Drawing.Color.Black
        Me.GlassButton3.GlowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GlassButton3.Name = "GlassButton3"
        '
        'exp_date
        '
        resources.ApplyResources(Me.exp_date, "exp_date")
        Me.exp_date.Animate = True
        Me.exp_date.Collapsed = True
        Me.exp_date.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.White
        Me.exp_date.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.Peru
        Me.exp_date.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.Black
        Me.exp_date.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Lucida Sans Unicode", 10.18868!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.exp_date.CustomHeaderSettings.TitleGradient = True
        Me.exp_date.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.exp_date.ExpandedHeight = 180
        Me.exp_date.Items.AddRange(New System.Windows.Forms.Control() {Me.RadioButton2, Me.RadioButton1, Me.RadioButton3, Me.typ_datumu, Me.PictureBox1})
        Me.exp_date.Name = "exp_date"
        Me.exp_date.TitleImage = CType(resources.GetObject("exp_date.TitleImage"), System.Drawing.Image)
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = "0"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Tag = "1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Tag = "2"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'typ_datumu
        '
        resources.ApplyResources(Me.typ_datumu, "typ_datumu")
        Me.typ_datumu.BackColor = System.Drawing.SystemColors.Info
        Me.typ_datumu.DisplayMember = "text"
        Me.typ_datumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.typ_datumu.FormattingEnabled = True
        Me.typ_datumu.Name = "typ_datumu"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'exp_rename
        '
        resources.ApplyResources(Me.exp_rename, "exp_rename")
        Me.exp_rename.Animate = True
        Me.exp_rename.Collapsed = True
        Me.exp_rename.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.White
        Me.exp_rename.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.Peru
        Me.exp_rename.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.Black
        Me.exp_rename.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Lucida Sans Unicode", 10.18868!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.exp_rename.CustomHeaderSettings.TitleGradient = True
        Me.exp_rename.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.exp_rename.ExpandedHeight = 244
        Me.exp_rename.Items.AddRange(New System.Windows.Forms.Control() {Me.CheckBox2, Me.LinkLabel1, Me.TextBox2})
        Me.exp_rename.Name = "exp_rename"
        Me.exp_rename.TitleImage = CType(resources.GetObject("exp_rename.TitleImage"), System.Drawing.Image)
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        '
        'exp_tiff_options
        '
        resources.ApplyResources(Me.exp_tiff_options, "exp_tiff_options")
        Me.exp_tiff_options.Animate = True
        Me.exp_tiff_options.Collapsed = True
        Me.exp_tiff_options.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.White
        Me.exp_tiff_options.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.Peru
        Me.exp_tiff_options.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.Black
        Me.exp_tiff_options.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.Black
        Me.exp_tiff_options.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Lucida Sans Unicode", 10.18868!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.exp_tiff_options.CustomHeaderSettings.TitleGradient = True
        Me.exp_tiff_options.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.exp_tiff_options.ExpandedHeight = 150
        Me.exp_tiff_options.Items.AddRange(New System.Windows.Forms.Control() {Me.TiffCompression1})
        Me.exp_tiff_options.Name = "exp_tiff_options"
        Me.exp_tiff_options.TitleImage = CType(resources.GetObject("exp_tiff_options.TitleImage"), System.Drawing.Image)
        '
        'TiffCompression1
        '
        resources.ApplyResources(Me.TiffCompression1, "TiffCompression1")
        Me.TiffCompression1.Name = "TiffCompression1"
        '
        'wb
        '
        Me.wb.AllowNavigation = False
        Me.wb.AllowWebBrowserDrop = False
        resources.ApplyResources(Me.wb, "wb")
        Me.wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb.Name = "wb"
        Me.wb.WebBrowserShortcutsEnabled = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'FileDateOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileDateOptions"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaskPane1.ResumeLayout(False)
        CType(Me.exp_output_fld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.exp_output_fld.ResumeLayout(False)
        Me.exp_output_fld.PerformLayout()
        CType(Me.exp_date, System.ComponentModel.ISupportInitialize).EndInit()
        Me.exp_date.ResumeLayout(False)
        Me.exp_date.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.exp_rename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.exp_rename.ResumeLayout(False)
        Me.exp_rename.PerformLayout()
        CType(Me.exp_tiff_options, System.ComponentModel.ISupportInitialize).EndInit()
        Me.exp_tiff_options.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents typ_datumu As GroupedComboBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GlassButton3 As Glass.GlassButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TaskPane1 As XPExplorerBar.TaskPane
    Friend WithEvents exp_output_fld As XPExplorerBar.Expando
    Friend WithEvents exp_date As XPExplorerBar.Expando
    Friend WithEvents exp_rename As XPExplorerBar.Expando
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents wb As System.Windows.Forms.WebBrowser
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents exp_tiff_options As XPExplorerBar.Expando
    Friend WithEvents TiffCompression1 As TiffCompressionControl.TIFFCompression
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
