<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewExifTag
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents GlassButton1 As Glass.GlassButton
    Friend WithEvents GlassButton2 As Glass.GlassButton
    Friend WithEvents MD As EXIFeditor.Metadata
    Friend WithEvents MetadataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SearchBox1 As SearchBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupedComboBox1 As GroupedComboBox
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewExifTag))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.GlassButton1 = New Glass.GlassButton()
        Me.GlassButton2 = New Glass.GlassButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupedComboBox1 = New GroupedComboBox()
        Me.SearchBox1 = New SearchBox()
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.err.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.err.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.err.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.err.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.err.SetError(Me.TextBox2, resources.GetString("TextBox2.Error"))
        Me.err.SetIconAlignment(Me.TextBox2, CType(resources.GetObject("TextBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TextBox2, CType(resources.GetObject("TextBox2.IconPadding"), Integer))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TextBox2, resources.GetString("TextBox2.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.err.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.err.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.err.SetError(Me.RadioButton1, resources.GetString("RadioButton1.Error"))
        Me.err.SetIconAlignment(Me.RadioButton1, CType(resources.GetObject("RadioButton1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.RadioButton1, CType(resources.GetObject("RadioButton1.IconPadding"), Integer))
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Tag = "16"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, resources.GetString("RadioButton1.ToolTip"))
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Checked = True
        Me.err.SetError(Me.RadioButton2, resources.GetString("RadioButton2.Error"))
        Me.err.SetIconAlignment(Me.RadioButton2, CType(resources.GetObject("RadioButton2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.RadioButton2, CType(resources.GetObject("RadioButton2.IconPadding"), Integer))
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Tag = "10"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, resources.GetString("RadioButton2.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.err.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.err.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.err.SetError(Me.TextBox3, resources.GetString("TextBox3.Error"))
        Me.err.SetIconAlignment(Me.TextBox3, CType(resources.GetObject("TextBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TextBox3, CType(resources.GetObject("TextBox3.IconPadding"), Integer))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TextBox3, resources.GetString("TextBox3.ToolTip"))
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.err.SetError(Me.TextBox1, resources.GetString("TextBox1.Error"))
        Me.err.SetIconAlignment(Me.TextBox1, CType(resources.GetObject("TextBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TextBox1, CType(resources.GetObject("TextBox1.IconPadding"), Integer))
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.ToolTip1.SetToolTip(Me.TextBox1, resources.GetString("TextBox1.ToolTip"))
        '
        'StatusBar1
        '
        resources.ApplyResources(Me.StatusBar1, "StatusBar1")
        Me.err.SetError(Me.StatusBar1, resources.GetString("StatusBar1.Error"))
        Me.err.SetIconAlignment(Me.StatusBar1, CType(resources.GetObject("StatusBar1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.StatusBar1, CType(resources.GetObject("StatusBar1.IconPadding"), Integer))
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.SizingGrip = False
        Me.ToolTip1.SetToolTip(Me.StatusBar1, resources.GetString("StatusBar1.ToolTip"))
        '
        'StatusBarPanel1
        '
        resources.ApplyResources(Me.StatusBarPanel1, "StatusBarPanel1")
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        '
        'GlassButton1
        '
        resources.ApplyResources(Me.GlassButton1, "GlassButton1")
        Me.GlassButton1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.err.SetError(Me.GlassButton1, resources.GetString("GlassButton1.Error"))
        Me.err.SetIconAlignment(Me.GlassButton1, CType(resources.GetObject("GlassButton1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GlassButton1, CType(resources.GetObject("GlassButton1.IconPadding"), Integer))
        Me.GlassButton1.Name = "GlassButton1"
        Me.ToolTip1.SetToolTip(Me.GlassButton1, resources.GetString("GlassButton1.ToolTip"))
        '
        'GlassButton2
        '
        resources.ApplyResources(Me.GlassButton2, "GlassButton2")
        Me.GlassButton2.BackColor = System.Drawing.Color.DarkSlateGray
        Me.err.SetError(Me.GlassButton2, resources.GetString("GlassButton2.Error"))
        Me.GlassButton2.GlowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.err.SetIconAlignment(Me.GlassButton2, CType(resources.GetObject("GlassButton2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GlassButton2, CType(resources.GetObject("GlassButton2.IconPadding"), Integer))
        Me.GlassButton2.Name = "GlassButton2"
        Me.ToolTip1.SetToolTip(Me.GlassButton2, resources.GetString("GlassButton2.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.err.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.err.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'GroupedComboBox1
        '
        resources.ApplyResources(Me.GroupedComboBox1, "GroupedComboBox1")
        Me.GroupedComboBox1.DataSource = Nothing
        Me.GroupedComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.GroupedComboBox1, resources.GetString("GroupedComboBox1.Error"))
        Me.GroupedComboBox1.FormattingEnabled = True
        Me.err.SetIconAlignment(Me.GroupedComboBox1, CType(resources.GetObject("GroupedComboBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupedComboBox1, CType(resources.GetObject("GroupedComboBox1.IconPadding"), Integer))
        Me.GroupedComboBox1.Name = "GroupedComboBox1"
        Me.ToolTip1.SetToolTip(Me.GroupedComboBox1, resources.GetString("GroupedComboBox1.ToolTip"))
        '
        'SearchBox1
        '
        resources.ApplyResources(Me.SearchBox1, "SearchBox1")
        Me.err.SetError(Me.SearchBox1, resources.GetString("SearchBox1.Error"))
        Me.SearchBox1.HledejPriZadavani = True
        Me.err.SetIconAlignment(Me.SearchBox1, CType(resources.GetObject("SearchBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SearchBox1, CType(resources.GetObject("SearchBox1.IconPadding"), Integer))
        Me.SearchBox1.Name = "SearchBox1"
        Me.ToolTip1.SetToolTip(Me.SearchBox1, resources.GetString("SearchBox1.ToolTip"))
        '
        'err
        '
        Me.err.ContainerControl = Me
        resources.ApplyResources(Me.err, "err")
        '
        'NewExifTag
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupedComboBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.SearchBox1)
        Me.Controls.Add(Me.GlassButton2)
        Me.Controls.Add(Me.GlassButton1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "NewExifTag"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
