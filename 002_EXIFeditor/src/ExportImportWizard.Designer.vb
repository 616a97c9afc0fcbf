<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportImportWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportImportWizard))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("General")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Files")
        Me.LoadingCircle1 = New MRG.Controls.UI.LoadingCircle()
        Me.InfoPage1 = New Gui.Wizard.InfoPage()
        Me.Wizard1 = New Gui.Wizard.Wizard()
        Me.WizardPage7 = New Gui.Wizard.WizardPage()
        Me.result_tree = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.WizardPage6 = New Gui.Wizard.WizardPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tree_summary = New System.Windows.Forms.TreeView()
        Me.WizardPage5 = New Gui.Wizard.WizardPage()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.GlassButton1 = New Glass.GlassButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.WizardPage4 = New Gui.Wizard.WizardPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.option1_btn = New Glass.GlassButton()
        Me.option2_btn = New Glass.GlassButton()
        Me.WizardPage3 = New Gui.Wizard.WizardPage()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.seznam_fotek = New System.Windows.Forms.FlowLayoutPanel()
        Me.WizardPage2 = New Gui.Wizard.WizardPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.import_btn = New Glass.GlassButton()
        Me.export_btn = New Glass.GlassButton()
        Me.WizardPage1 = New Gui.Wizard.WizardPage()
        Me.Header1 = New Gui.Wizard.Header()
        Me.descr = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Wizard1.SuspendLayout()
        Me.WizardPage7.SuspendLayout()
        Me.WizardPage6.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage5.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage4.SuspendLayout()
        Me.WizardPage3.SuspendLayout()
        Me.WizardPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadingCircle1
        '
        Me.LoadingCircle1.Active = False
        Me.LoadingCircle1.Color = System.Drawing.Color.DodgerBlue
        Me.LoadingCircle1.InnerCircleRadius = 5
        Me.LoadingCircle1.Location = New System.Drawing.Point(7, 387)
        Me.LoadingCircle1.Name = "LoadingCircle1"
        Me.LoadingCircle1.NumberSpoke = 12
        Me.LoadingCircle1.OuterCircleRadius = 11
        Me.LoadingCircle1.RotationSpeed = 12
        Me.LoadingCircle1.Size = New System.Drawing.Size(23, 23)
        Me.LoadingCircle1.SpokeThickness = 2
        Me.LoadingCircle1.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.MacOSX
        Me.LoadingCircle1.TabIndex = 11
        Me.LoadingCircle1.Text = "LoadingCircle1"
        Me.LoadingCircle1.Visible = False
        '
        'InfoPage1
        '
        Me.InfoPage1.BackColor = System.Drawing.Color.White
        Me.InfoPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoPage1.Image = Nothing
        Me.InfoPage1.Location = New System.Drawing.Point(0, 0)
        Me.InfoPage1.Name = "InfoPage1"
        Me.InfoPage1.PageText = "Tento průvodce Vám pomůže se změnou často používaných metadat v fotografiích v ne" & _
    "kolika jednoduchých krocích. Postupujte podle instrukcí."
        Me.InfoPage1.PageTitle = "Welcome in MetaEditor wizard!"
        Me.InfoPage1.Size = New System.Drawing.Size(596, 258)
        Me.InfoPage1.TabIndex = 0
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.WizardPage5)
        Me.Wizard1.Controls.Add(Me.WizardPage6)
        Me.Wizard1.Controls.Add(Me.WizardPage7)
        Me.Wizard1.Controls.Add(Me.WizardPage4)
        Me.Wizard1.Controls.Add(Me.WizardPage3)
        Me.Wizard1.Controls.Add(Me.WizardPage2)
        Me.Wizard1.Controls.Add(Me.WizardPage1)
        Me.Wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Wizard1.Location = New System.Drawing.Point(7, 69)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New Gui.Wizard.WizardPage() {Me.WizardPage1, Me.WizardPage2, Me.WizardPage3, Me.WizardPage4, Me.WizardPage5, Me.WizardPage6, Me.WizardPage7})
        Me.Wizard1.Size = New System.Drawing.Size(596, 306)
        Me.Wizard1.TabIndex = 10
        '
        'WizardPage7
        '
        Me.WizardPage7.Controls.Add(Me.result_tree)
        Me.WizardPage7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage7.IsFinishPage = True
        Me.WizardPage7.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage7.Name = "WizardPage7"
        Me.WizardPage7.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage7.TabIndex = 6
        '
        'result_tree
        '
        Me.result_tree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.result_tree.ImageIndex = 0
        Me.result_tree.ImageList = Me.ImageList1
        Me.result_tree.Location = New System.Drawing.Point(5, 3)
        Me.result_tree.Name = "result_tree"
        Me.result_tree.SelectedImageIndex = 0
        Me.result_tree.Size = New System.Drawing.Size(574, 242)
        Me.result_tree.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "16-square-green-check.png")
        Me.ImageList1.Images.SetKeyName(1, "16-message-info.png")
        Me.ImageList1.Images.SetKeyName(2, "16-message-warn.png")
        '
        'WizardPage6
        '
        Me.WizardPage6.Controls.Add(Me.Label1)
        Me.WizardPage6.Controls.Add(Me.PictureBox1)
        Me.WizardPage6.Controls.Add(Me.tree_summary)
        Me.WizardPage6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage6.IsFinishPage = False
        Me.WizardPage6.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage6.Name = "WizardPage6"
        Me.WizardPage6.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage6.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.LightGray
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(75, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(170, 39)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Summary"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.EXIFeditor.My.Resources.Resources.Checklist_64
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(5, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'tree_summary
        '
        Me.tree_summary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tree_summary.LineColor = System.Drawing.Color.Gray
        Me.tree_summary.Location = New System.Drawing.Point(5, 70)
        Me.tree_summary.Name = "tree_summary"
        TreeNode1.Name = "main_node"
        TreeNode1.NodeFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        TreeNode1.Text = "General"
        TreeNode2.Name = "files_node"
        TreeNode2.Text = "Files"
        Me.tree_summary.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.tree_summary.Size = New System.Drawing.Size(586, 188)
        Me.tree_summary.TabIndex = 2
        '
        'WizardPage5
        '
        Me.WizardPage5.Controls.Add(Me.GroupBox1)
        Me.WizardPage5.Controls.Add(Me.GlassButton1)
        Me.WizardPage5.Controls.Add(Me.Label7)
        Me.WizardPage5.Controls.Add(Me.TextBox1)
        Me.WizardPage5.Controls.Add(Me.Label8)
        Me.WizardPage5.Controls.Add(Me.PictureBox3)
        Me.WizardPage5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage5.IsFinishPage = False
        Me.WizardPage5.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage5.Name = "WizardPage5"
        Me.WizardPage5.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage5.TabIndex = 7
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(14, 70)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(135, 13)
        Me.LinkLabel4.TabIndex = 11
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Select metadata for import"
        '
        'GlassButton1
        '
        Me.GlassButton1.Location = New System.Drawing.Point(523, 107)
        Me.GlassButton1.Name = "GlassButton1"
        Me.GlassButton1.Size = New System.Drawing.Size(53, 27)
        Me.GlassButton1.TabIndex = 10
        Me.GlassButton1.Text = "..."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Label7"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Consolas", 12.0!)
        Me.TextBox1.Location = New System.Drawing.Point(9, 107)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(508, 26)
        Me.TextBox1.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.LightGray
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(79, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(213, 39)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "File location"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.EXIFeditor.My.Resources.Resources.folder_64
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 6
        Me.PictureBox3.TabStop = False
        '
        'WizardPage4
        '
        Me.WizardPage4.Controls.Add(Me.Label9)
        Me.WizardPage4.Controls.Add(Me.Label10)
        Me.WizardPage4.Controls.Add(Me.Label5)
        Me.WizardPage4.Controls.Add(Me.Label6)
        Me.WizardPage4.Controls.Add(Me.option1_btn)
        Me.WizardPage4.Controls.Add(Me.option2_btn)
        Me.WizardPage4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage4.IsFinishPage = False
        Me.WizardPage4.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage4.Name = "WizardPage4"
        Me.WizardPage4.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage4.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(243, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(335, 74)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Mode"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(243, 155)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(335, 74)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Mode"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(243, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(335, 26)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Mode"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(243, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(335, 26)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Mode"
        '
        'option1_btn
        '
        Me.option1_btn.BackColor = System.Drawing.Color.Gainsboro
        Me.option1_btn.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.option1_btn.GlowColor = System.Drawing.Color.Orange
        Me.option1_btn.Image = CType(resources.GetObject("option1_btn.Image"), System.Drawing.Image)
        Me.option1_btn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.option1_btn.Location = New System.Drawing.Point(41, 23)
        Me.option1_btn.Name = "option1_btn"
        Me.option1_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.option1_btn.Size = New System.Drawing.Size(170, 100)
        Me.option1_btn.TabIndex = 9
        Me.option1_btn.Tag = "186"
        '
        'option2_btn
        '
        Me.option2_btn.BackColor = System.Drawing.Color.Gainsboro
        Me.option2_btn.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.option2_btn.GlowColor = System.Drawing.Color.Orange
        Me.option2_btn.Image = CType(resources.GetObject("option2_btn.Image"), System.Drawing.Image)
        Me.option2_btn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.option2_btn.Location = New System.Drawing.Point(41, 129)
        Me.option2_btn.Name = "option2_btn"
        Me.option2_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.option2_btn.Size = New System.Drawing.Size(170, 100)
        Me.option2_btn.TabIndex = 8
        Me.option2_btn.Tag = "185"
        '
        'WizardPage3
        '
        Me.WizardPage3.Controls.Add(Me.LinkLabel3)
        Me.WizardPage3.Controls.Add(Me.LinkLabel2)
        Me.WizardPage3.Controls.Add(Me.LinkLabel1)
        Me.WizardPage3.Controls.Add(Me.seznam_fotek)
        Me.WizardPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage3.IsFinishPage = False
        Me.WizardPage3.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage3.Name = "WizardPage3"
        Me.WizardPage3.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage3.TabIndex = 3
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LinkLabel3.Location = New System.Drawing.Point(184, 9)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(71, 13)
        Me.LinkLabel3.TabIndex = 3
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Remove all..."
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Enabled = False
        Me.LinkLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LinkLabel2.Location = New System.Drawing.Point(77, 9)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(101, 13)
        Me.LinkLabel2.TabIndex = 2
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Remove selected..."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LinkLabel1.Location = New System.Drawing.Point(3, 9)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(68, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Add file(s)..."
        '
        'seznam_fotek
        '
        Me.seznam_fotek.AutoScroll = True
        Me.seznam_fotek.BackColor = System.Drawing.Color.LightGray
        Me.seznam_fotek.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.seznam_fotek.Location = New System.Drawing.Point(3, 25)
        Me.seznam_fotek.Name = "seznam_fotek"
        Me.seznam_fotek.Size = New System.Drawing.Size(590, 220)
        Me.seznam_fotek.TabIndex = 0
        '
        'WizardPage2
        '
        Me.WizardPage2.Controls.Add(Me.Label4)
        Me.WizardPage2.Controls.Add(Me.Label3)
        Me.WizardPage2.Controls.Add(Me.Label2)
        Me.WizardPage2.Controls.Add(Me.PictureBox2)
        Me.WizardPage2.Controls.Add(Me.import_btn)
        Me.WizardPage2.Controls.Add(Me.export_btn)
        Me.WizardPage2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage2.IsFinishPage = False
        Me.WizardPage2.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage2.Name = "WizardPage2"
        Me.WizardPage2.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage2.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(320, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 51)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Mode"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Courier New", 11.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(105, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 51)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Mode"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.LightGray
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(58, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 39)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Mode"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.Location = New System.Drawing.Point(3, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(49, 60)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'import_btn
        '
        Me.import_btn.BackColor = System.Drawing.Color.Gainsboro
        Me.import_btn.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.import_btn.GlowColor = System.Drawing.Color.Orange
        Me.import_btn.Image = CType(resources.GetObject("import_btn.Image"), System.Drawing.Image)
        Me.import_btn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.import_btn.Location = New System.Drawing.Point(320, 88)
        Me.import_btn.Name = "import_btn"
        Me.import_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.import_btn.Size = New System.Drawing.Size(170, 100)
        Me.import_btn.TabIndex = 1
        Me.import_btn.Tag = "186"
        '
        'export_btn
        '
        Me.export_btn.BackColor = System.Drawing.Color.Gainsboro
        Me.export_btn.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.export_btn.GlowColor = System.Drawing.Color.Orange
        Me.export_btn.Image = CType(resources.GetObject("export_btn.Image"), System.Drawing.Image)
        Me.export_btn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.export_btn.Location = New System.Drawing.Point(105, 88)
        Me.export_btn.Name = "export_btn"
        Me.export_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.export_btn.Size = New System.Drawing.Size(170, 100)
        Me.export_btn.TabIndex = 0
        Me.export_btn.Tag = "185"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.InfoPage1)
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.IsFinishPage = False
        Me.WizardPage1.Location = New System.Drawing.Point(0, 0)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Size = New System.Drawing.Size(596, 258)
        Me.WizardPage1.TabIndex = 1
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "Export metadata to file and/or import them back"
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        Me.Header1.Location = New System.Drawing.Point(7, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(596, 63)
        Me.Header1.TabIndex = 12
        Me.Header1.Title = "Export/import wizard"
        '
        'descr
        '
        Me.descr.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.descr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.descr.Location = New System.Drawing.Point(45, 370)
        Me.descr.Name = "descr"
        Me.descr.Size = New System.Drawing.Size(558, 32)
        Me.descr.TabIndex = 13
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(17, 36)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(473, 21)
        Me.ComboBox1.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.LinkLabel4)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 139)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(508, 96)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select source"
        Me.GroupBox1.Visible = False
        '
        'ExportImportWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(610, 411)
        Me.Controls.Add(Me.descr)
        Me.Controls.Add(Me.LoadingCircle1)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ExportImportWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export / Import wizard"
        Me.Wizard1.ResumeLayout(False)
        Me.WizardPage7.ResumeLayout(False)
        Me.WizardPage6.ResumeLayout(False)
        Me.WizardPage6.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage5.ResumeLayout(False)
        Me.WizardPage5.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage4.ResumeLayout(False)
        Me.WizardPage3.ResumeLayout(False)
        Me.WizardPage3.PerformLayout()
        Me.WizardPage2.ResumeLayout(False)
        Me.WizardPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LoadingCircle1 As MRG.Controls.UI.LoadingCircle
    Friend WithEvents InfoPage1 As Gui.Wizard.InfoPage
    Friend WithEvents Wizard1 As Gui.Wizard.Wizard
    Friend WithEvents WizardPage1 As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage7 As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage4 As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage6 As Gui.Wizard.WizardPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tree_summary As System.Windows.Forms.TreeView
    Friend WithEvents WizardPage3 As Gui.Wizard.WizardPage
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents seznam_fotek As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents WizardPage2 As Gui.Wizard.WizardPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents import_btn As Glass.GlassButton
    Friend WithEvents export_btn As Glass.GlassButton
    Friend WithEvents Header1 As Gui.Wizard.Header
    Friend WithEvents descr As Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents option1_btn As Glass.GlassButton
    Friend WithEvents option2_btn As Glass.GlassButton
    Friend WithEvents WizardPage5 As Gui.Wizard.WizardPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GlassButton1 As Glass.GlassButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents Results As results
    Friend WithEvents result_tree As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ComboBox1 As ComboBox
End Class
