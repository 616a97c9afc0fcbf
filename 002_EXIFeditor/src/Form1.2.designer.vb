Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AddANewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TaskPane1 = New XPExplorerBar.TaskPane()
        Me.Expando1 = New XPExplorerBar.Expando()
        Me.filelist = New FlatCombobox.FlatComboBox()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton7 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Expando3 = New XPExplorerBar.Expando()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.info_btn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.AddANewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.af_btn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton5 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ShowInApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowInBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindInGoogleEarthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToGoogleKMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.tb_type = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.tb_desc = New System.Windows.Forms.TextBox()
        Me.Add2QueueBtn = New Glass.GlassButton()
        Me.Expando2 = New XPExplorerBar.Expando()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.OpenChangesBtn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Commit_btn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.queue_list_xp = New XPExplorerBar.XPListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ContextMenuChanges = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.imglist_queue = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tab_preview = New System.Windows.Forms.TabPage()
        Me.preview_panel = New System.Windows.Forms.Panel()
        Me.nahled = New System.Windows.Forms.PictureBox()
        Me.ToolStrip6 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.FullQPreview = New System.Windows.Forms.ToolStripLabel()
        Me.tab_browser = New System.Windows.Forms.TabPage()
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.print_info_btn = New System.Windows.Forms.ToolStripButton()
        Me.tab_log = New System.Windows.Forms.TabPage()
        Me.tv = New System.Windows.Forms.TreeView()
        Me.treeimg = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.tab_imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.obr_pro_tlacitka = New System.Windows.Forms.ImageList(Me.components)
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveALLFromListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommitChangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportimportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMetaEditorWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MEcmdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadPicturesToFlickrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadToPicasaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupportForumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreditsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckNewVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBarPane_mode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pb = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripSplitButton4 = New System.Windows.Forms.ToolStripSplitButton()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaskPane1.SuspendLayout()
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando2.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.ContextMenuChanges.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tab_preview.SuspendLayout()
        Me.preview_panel.SuspendLayout()
        CType(Me.nahled, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip6.SuspendLayout()
        Me.tab_browser.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.tab_log.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        '
        'TaskPane1
        '
        resources.ApplyResources(Me.TaskPane1, "TaskPane1")
        Me.TaskPane1.CustomSettings.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
        Me.TaskPane1.Expandos.AddRange(New XPExplorerBar.Expando() {Me.Expando1, Me.Expando3, Me.Expando2})
        Me.TaskPane1.Name = "TaskPane1"
        Me.TaskPane1.UseClassicTheme()
        '
        'Expando1
        '
        resources.ApplyResources(Me.Expando1, "Expando1")
        Me.Expando1.Animate = True
        Me.Expando1.CustomHeaderSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando1.CustomHeaderSettings.NormalBorder = New XPExplorerBar.Border(10, 0, 0, 0)
        Me.Expando1.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.LightSkyBlue
        Me.Expando1.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Expando1.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.White
        Me.Expando1.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Expando1.CustomHeaderSettings.TitleGradient = True
        Me.Expando1.CustomHeaderSettings.TitleRadius = 5
        Me.Expando1.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Expando1.CustomSettings.NormalBorder = New XPExplorerBar.Border(1, 0, 1, 1)
        Me.Expando1.CustomSettings.NormalBorderColor = System.Drawing.Color.SteelBlue
        Me.Expando1.ExpandedHeight = 126
        Me.Expando1.Items.AddRange(New System.Windows.Forms.Control() {Me.filelist, Me.ToolStrip3, Me.Label6})
        Me.Expando1.Name = "Expando1"
        Me.Expando1.TitleImage = CType(resources.GetObject("Expando1.TitleImage"), System.Drawing.Image)
        '
        'filelist
        '
        resources.ApplyResources(Me.filelist, "filelist")
        Me.filelist.BackColor = System.Drawing.Color.White
        Me.filelist.DisplayMember = "text"
        Me.filelist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.filelist.FlatComboStyle = FlatCombobox.FlatComboBox.styles.flat
        Me.filelist.Name = "filelist"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton5, Me.ToolStripSplitButton7, Me.ToolStripSeparator4, Me.ToolStripButton9, Me.ToolStripButton10})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'ToolStripButton5
        '
        resources.ApplyResources(Me.ToolStripButton5, "ToolStripButton5")
        Me.ToolStripButton5.Name = "ToolStripButton5"
        '
        'ToolStripSplitButton7
        '
        resources.ApplyResources(Me.ToolStripSplitButton7, "ToolStripSplitButton7")
        Me.ToolStripSplitButton7.Name = "ToolStripSplitButton7"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton9, "ToolStripButton9")
        Me.ToolStripButton9.Name = "ToolStripButton9"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton10, "ToolStripButton10")
        Me.ToolStripButton10.Name = "ToolStripButton10"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Expando3
        '
        resources.ApplyResources(Me.Expando3, "Expando3")
        Me.Expando3.Animate = True
        Me.Expando3.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.LightSkyBlue
        Me.Expando3.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Expando3.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.White
        Me.Expando3.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Expando3.CustomHeaderSettings.TitleGradient = True
        Me.Expando3.CustomHeaderSettings.TitleRadius = 5
        Me.Expando3.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Expando3.CustomSettings.NormalBorder = New XPExplorerBar.Border(1, 0, 1, 1)
        Me.Expando3.CustomSettings.NormalBorderColor = System.Drawing.Color.SteelBlue
        Me.Expando3.ExpandedHeight = 180
        Me.Expando3.Items.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.ComboBox1, Me.PictureBox1, Me.PictureBox2, Me.Label1, Me.ToolStrip1, Me.GroupBox1, Me.Add2QueueBtn})
        Me.Expando3.Name = "Expando3"
        Me.Expando3.TitleImage = CType(resources.GetObject("Expando3.TitleImage"), System.Drawing.Image)
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Name = "Label5"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Name = "ComboBox1"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.info_btn, Me.ToolStripSplitButton1, Me.af_btn, Me.ToolStripSplitButton5, Me.ToolStripButton11, Me.ToolStripButton19})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'info_btn
        '
        Me.info_btn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ExportToolStripMenuItem})
        resources.ApplyResources(Me.info_btn, "info_btn")
        Me.info_btn.Name = "info_btn"
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        resources.ApplyResources(Me.ShowToolStripMenuItem, "ShowToolStripMenuItem")
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddANewToolStripMenuItem, Me.RemoveToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripSplitButton1, "ToolStripSplitButton1")
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        '
        'AddANewToolStripMenuItem
        '
        resources.ApplyResources(Me.AddANewToolStripMenuItem, "AddANewToolStripMenuItem")
        Me.AddANewToolStripMenuItem.Name = "AddANewToolStripMenuItem"
        '
        'RemoveToolStripMenuItem
        '
        resources.ApplyResources(Me.RemoveToolStripMenuItem, "RemoveToolStripMenuItem")
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        '
        'af_btn
        '
        resources.ApplyResources(Me.af_btn, "af_btn")
        Me.af_btn.Name = "af_btn"
        '
        'ToolStripSplitButton5
        '
        Me.ToolStripSplitButton5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripSplitButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowInApplicationToolStripMenuItem, Me.ShowInBrowserToolStripMenuItem, Me.FindInGoogleEarthToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExportToGoogleKMLToolStripMenuItem, Me.ImportToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripSplitButton5, "ToolStripSplitButton5")
        Me.ToolStripSplitButton5.Name = "ToolStripSplitButton5"
        '
        'ShowInApplicationToolStripMenuItem
        '
        resources.ApplyResources(Me.ShowInApplicationToolStripMenuItem, "ShowInApplicationToolStripMenuItem")
        Me.ShowInApplicationToolStripMenuItem.Name = "ShowInApplicationToolStripMenuItem"
        '
        'ShowInBrowserToolStripMenuItem
        '
        resources.ApplyResources(Me.ShowInBrowserToolStripMenuItem, "ShowInBrowserToolStripMenuItem")
        Me.ShowInBrowserToolStripMenuItem.Name = "ShowInBrowserToolStripMenuItem"
        '
        'FindInGoogleEarthToolStripMenuItem
        '
        resources.ApplyResources(Me.FindInGoogleEarthToolStripMenuItem, "FindInGoogleEarthToolStripMenuItem")
        Me.FindInGoogleEarthToolStripMenuItem.Name = "FindInGoogleEarthToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ExportToGoogleKMLToolStripMenuItem
        '
        resources.ApplyResources(Me.ExportToGoogleKMLToolStripMenuItem, "ExportToGoogleKMLToolStripMenuItem")
        Me.ExportToGoogleKMLToolStripMenuItem.Name = "ExportToGoogleKMLToolStripMenuItem"
        '
        'ImportToolStripMenuItem
        '
        resources.ApplyResources(Me.ImportToolStripMenuItem, "ImportToolStripMenuItem")
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButton11, "ToolStripButton11")
        Me.ToolStripButton11.Name = "ToolStripButton11"
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton19.Image = My.Resources.Resources.filter_inactive
        resources.ApplyResources(Me.ToolStripButton19, "ToolStripButton19")
        Me.ToolStripButton19.Name = "ToolStripButton19"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.tb_type)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.tb_desc)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        '
        'tb_type
        '
        resources.ApplyResources(Me.tb_type, "tb_type")
        Me.tb_type.Name = "tb_type"
        Me.tb_type.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        '
        'tb_desc
        '
        resources.ApplyResources(Me.tb_desc, "tb_desc")
        Me.tb_desc.BackColor = System.Drawing.SystemColors.Info
        Me.tb_desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tb_desc.Name = "tb_desc"
        Me.tb_desc.ReadOnly = True
        '
        'Add2QueueBtn
        '
        resources.ApplyResources(Me.Add2QueueBtn, "Add2QueueBtn")
        Me.Add2QueueBtn.BackColor = System.Drawing.Color.Honeydew
        Me.Add2QueueBtn.GlowColor = System.Drawing.Color.Green
        Me.Add2QueueBtn.Name = "Add2QueueBtn"
        Me.ToolTip1.SetToolTip(Me.Add2QueueBtn, resources.GetString("Add2QueueBtn.ToolTip"))
        '
        'Expando2
        '
        resources.ApplyResources(Me.Expando2, "Expando2")
        Me.Expando2.Animate = True
        Me.Expando2.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.LightSkyBlue
        Me.Expando2.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Expando2.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.White
        Me.Expando2.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Expando2.CustomHeaderSettings.TitleGradient = True
        Me.Expando2.CustomHeaderSettings.TitleRadius = 5
        Me.Expando2.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Expando2.CustomSettings.NormalBorder = New XPExplorerBar.Border(1, 0, 1, 1)
        Me.Expando2.CustomSettings.NormalBorderColor = System.Drawing.Color.SteelBlue
        Me.Expando2.ExpandedHeight = 240
        Me.Expando2.Items.AddRange(New System.Windows.Forms.Control() {Me.ToolStrip4, Me.Label7, Me.queue_list_xp})
        Me.Expando2.Name = "Expando2"
        Me.Expando2.TitleImage = CType(resources.GetObject("Expando2.TitleImage"), System.Drawing.Image)
        '
        'ToolStrip4
        '
        Me.ToolStrip4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenChangesBtn, Me.ToolStripSeparator1, Me.Commit_btn, Me.ToolStripButton13})
        resources.ApplyResources(Me.ToolStrip4, "ToolStrip4")
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'OpenChangesBtn
        '
        resources.ApplyResources(Me.OpenChangesBtn, "OpenChangesBtn")
        Me.OpenChangesBtn.Name = "OpenChangesBtn"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'Commit_btn
        '
        resources.ApplyResources(Me.Commit_btn, "Commit_btn")
        Me.Commit_btn.Name = "Commit_btn"
        '
        'ToolStripButton13
        '
        resources.ApplyResources(Me.ToolStripButton13, "ToolStripButton13")
        Me.ToolStripButton13.Name = "ToolStripButton13"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'queue_list_xp
        '
        resources.ApplyResources(Me.queue_list_xp, "queue_list_xp")
        Me.queue_list_xp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.queue_list_xp.ContextMenuStrip = Me.ContextMenuChanges
        Me.queue_list_xp.FullRowSelect = True
        Me.queue_list_xp.MultiSelect = False
        Me.queue_list_xp.Name = "queue_list_xp"
        Me.queue_list_xp.SmallImageList = Me.imglist_queue
        Me.queue_list_xp.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.queue_list_xp.UseCompatibleStateImageBehavior = False
        Me.queue_list_xp.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ContextMenuChanges
        '
        Me.ContextMenuChanges.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem1, Me.ToolStripMenuItem12, Me.LoadToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripMenuItem13, Me.RemoveToolStripMenuItem2})
        Me.ContextMenuChanges.Name = "ContextMenuChanges"
        resources.ApplyResources(Me.ContextMenuChanges, "ContextMenuChanges")
        '
        'OpenToolStripMenuItem1
        '
        resources.ApplyResources(Me.OpenToolStripMenuItem1, "OpenToolStripMenuItem1")
        Me.OpenToolStripMenuItem1.Name = "OpenToolStripMenuItem1"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        resources.ApplyResources(Me.ToolStripMenuItem12, "ToolStripMenuItem12")
        '
        'LoadToolStripMenuItem
        '
        resources.ApplyResources(Me.LoadToolStripMenuItem, "LoadToolStripMenuItem")
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        '
        'SaveToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        resources.ApplyResources(Me.ToolStripMenuItem13, "ToolStripMenuItem13")
        '
        'RemoveToolStripMenuItem2
        '
        resources.ApplyResources(Me.RemoveToolStripMenuItem2, "RemoveToolStripMenuItem2")
        Me.RemoveToolStripMenuItem2.Name = "RemoveToolStripMenuItem2"
        '
        'imglist_queue
        '
        Me.imglist_queue.ImageStream = CType(resources.GetObject("imglist_queue.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglist_queue.TransparentColor = System.Drawing.Color.Transparent
        Me.imglist_queue.Images.SetKeyName(0, "16-tag-pencil.png")
        Me.imglist_queue.Images.SetKeyName(1, "16-tag-add.png")
        Me.imglist_queue.Images.SetKeyName(2, "16-tag-cross.png")
        Me.imglist_queue.Images.SetKeyName(3, "AF16.png")
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.tab_preview)
        Me.TabControl1.Controls.Add(Me.tab_browser)
        Me.TabControl1.Controls.Add(Me.tab_log)
        Me.TabControl1.ImageList = Me.tab_imgs
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'tab_preview
        '
        Me.tab_preview.Controls.Add(Me.preview_panel)
        Me.tab_preview.Controls.Add(Me.ToolStrip6)
        resources.ApplyResources(Me.tab_preview, "tab_preview")
        Me.tab_preview.Name = "tab_preview"
        Me.tab_preview.UseVisualStyleBackColor = True
        '
        'preview_panel
        '
        Me.preview_panel.Controls.Add(Me.nahled)
        resources.ApplyResources(Me.preview_panel, "preview_panel")
        Me.preview_panel.Name = "preview_panel"
        '
        'nahled
        '
        Me.nahled.BackColor = System.Drawing.Color.DimGray
        Me.nahled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.nahled, "nahled")
        Me.nahled.Image = My.Resources.Resources.me_logo_final2
        Me.nahled.InitialImage = My.Resources.Resources.me_logo_final2
        Me.nahled.Name = "nahled"
        Me.nahled.TabStop = False
        '
        'ToolStrip6
        '
        Me.ToolStrip6.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton14, Me.ToolStripSeparator3, Me.ToolStripButton18, Me.ToolStripButton17, Me.ToolStripSeparator2, Me.ToolStripButton15, Me.ToolStripButton16, Me.FullQPreview})
        resources.ApplyResources(Me.ToolStrip6, "ToolStrip6")
        Me.ToolStrip6.Name = "ToolStrip6"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton14, "ToolStripButton14")
        Me.ToolStripButton14.Name = "ToolStripButton14"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton18, "ToolStripButton18")
        Me.ToolStripButton18.Name = "ToolStripButton18"
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton17, "ToolStripButton17")
        Me.ToolStripButton17.Name = "ToolStripButton17"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton15, "ToolStripButton15")
        Me.ToolStripButton15.Name = "ToolStripButton15"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton16, "ToolStripButton16")
        Me.ToolStripButton16.Name = "ToolStripButton16"
        '
        'FullQPreview
        '
        Me.FullQPreview.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.FullQPreview, "FullQPreview")
        Me.FullQPreview.ForeColor = System.Drawing.Color.DarkOliveGreen
        Me.FullQPreview.Name = "FullQPreview"
        '
        'tab_browser
        '
        Me.tab_browser.Controls.Add(Me.wb)
        Me.tab_browser.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.tab_browser, "tab_browser")
        Me.tab_browser.Name = "tab_browser"
        Me.tab_browser.UseVisualStyleBackColor = True
        '
        'wb
        '
        resources.ApplyResources(Me.wb, "wb")
        Me.wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb.Name = "wb"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton7, Me.ToolStripButton6, Me.ToolStripSeparator5, Me.print_info_btn})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = My.Resources.Resources.aesthetica_back
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = My.Resources.Resources.aesthetica_next
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = My.Resources.Resources.ruby_stop
        resources.ApplyResources(Me.ToolStripButton7, "ToolStripButton7")
        Me.ToolStripButton7.Name = "ToolStripButton7"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = My.Resources.Resources.ruby_repeat
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'print_info_btn
        '
        Me.print_info_btn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.print_info_btn.Image = My.Resources.Resources.printer24b
        resources.ApplyResources(Me.print_info_btn, "print_info_btn")
        Me.print_info_btn.Name = "print_info_btn"
        '
        'tab_log
        '
        Me.tab_log.Controls.Add(Me.tv)
        Me.tab_log.Controls.Add(Me.ToolStrip5)
        resources.ApplyResources(Me.tab_log, "tab_log")
        Me.tab_log.Name = "tab_log"
        Me.tab_log.UseVisualStyleBackColor = True
        '
        'tv
        '
        resources.ApplyResources(Me.tv, "tv")
        Me.tv.ImageList = Me.treeimg
        Me.tv.Name = "tv"
        '
        'treeimg
        '
        Me.treeimg.ImageStream = CType(resources.GetObject("treeimg.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.treeimg.TransparentColor = System.Drawing.Color.Transparent
        Me.treeimg.Images.SetKeyName(0, "aesthetica_image16.png")
        Me.treeimg.Images.SetKeyName(1, "16-square-green-check.png")
        Me.treeimg.Images.SetKeyName(2, "16-message-warn.png")
        Me.treeimg.Images.SetKeyName(3, "16-square-red-delete.png")
        Me.treeimg.Images.SetKeyName(4, "16-tag-cold.png")
        Me.treeimg.Images.SetKeyName(5, "16-tag-hot.png")
        Me.treeimg.Images.SetKeyName(6, "save_16_h.png")
        '
        'ToolStrip5
        '
        Me.ToolStrip5.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton8, Me.ToolStripSeparator6, Me.ToolStripButton2, Me.ToolStripButton12})
        resources.ApplyResources(Me.ToolStrip5, "ToolStrip5")
        Me.ToolStrip5.Name = "ToolStrip5"
        '
        'ToolStripButton8
        '
        resources.ApplyResources(Me.ToolStripButton8, "ToolStripButton8")
        Me.ToolStripButton8.Name = "ToolStripButton8"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton12, "ToolStripButton12")
        Me.ToolStripButton12.Name = "ToolStripButton12"
        '
        'tab_imgs
        '
        Me.tab_imgs.ImageStream = CType(resources.GetObject("tab_imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tab_imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.tab_imgs.Images.SetKeyName(0, "zemekoule_32px.png")
        Me.tab_imgs.Images.SetKeyName(1, "check_32px.png")
        Me.tab_imgs.Images.SetKeyName(2, "monitor_32px.png")
        Me.tab_imgs.Images.SetKeyName(3, "aesthetica_image.png")
        Me.tab_imgs.Images.SetKeyName(4, "aesthetica_note_edit.png")
        '
        'obr_pro_tlacitka
        '
        Me.obr_pro_tlacitka.ImageStream = CType(resources.GetObject("obr_pro_tlacitka.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.obr_pro_tlacitka.TransparentColor = System.Drawing.Color.Transparent
        Me.obr_pro_tlacitka.Images.SetKeyName(0, "up_folder_32_d.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(1, "up_folder_32_h.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(2, "undo_32_d.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(3, "undo_32.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(4, "Floppy Drive_32px_d.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(5, "Floppy Drive_32px.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(6, "edit_add_bw_32px.png")
        Me.obr_pro_tlacitka.Images.SetKeyName(7, "edit_add_32px.png")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 600
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem1})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.RemoveToolStripMenuItem1, Me.RemoveALLFromListToolStripMenuItem, Me.ToolStripMenuItem10, Me.SaveToolStripMenuItem1, Me.CommitChangesToolStripMenuItem, Me.UndoToolStripMenuItem, Me.ToolStripMenuItem3, Me.ExportimportToolStripMenuItem, Me.ToolStripMenuItem11, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'OpenToolStripMenuItem
        '
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        '
        'RemoveToolStripMenuItem1
        '
        resources.ApplyResources(Me.RemoveToolStripMenuItem1, "RemoveToolStripMenuItem1")
        Me.RemoveToolStripMenuItem1.Name = "RemoveToolStripMenuItem1"
        '
        'RemoveALLFromListToolStripMenuItem
        '
        resources.ApplyResources(Me.RemoveALLFromListToolStripMenuItem, "RemoveALLFromListToolStripMenuItem")
        Me.RemoveALLFromListToolStripMenuItem.Name = "RemoveALLFromListToolStripMenuItem"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(Me.ToolStripMenuItem10, "ToolStripMenuItem10")
        '
        'SaveToolStripMenuItem1
        '
        resources.ApplyResources(Me.SaveToolStripMenuItem1, "SaveToolStripMenuItem1")
        Me.SaveToolStripMenuItem1.Name = "SaveToolStripMenuItem1"
        '
        'CommitChangesToolStripMenuItem
        '
        resources.ApplyResources(Me.CommitChangesToolStripMenuItem, "CommitChangesToolStripMenuItem")
        Me.CommitChangesToolStripMenuItem.Name = "CommitChangesToolStripMenuItem"
        '
        'UndoToolStripMenuItem
        '
        resources.ApplyResources(Me.UndoToolStripMenuItem, "UndoToolStripMenuItem")
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'ExportimportToolStripMenuItem
        '
        resources.ApplyResources(Me.ExportimportToolStripMenuItem, "ExportimportToolStripMenuItem")
        Me.ExportimportToolStripMenuItem.Name = "ExportimportToolStripMenuItem"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        resources.ApplyResources(Me.ToolStripMenuItem11, "ToolStripMenuItem11")
        '
        'ExitToolStripMenuItem
        '
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMetaEditorWizardToolStripMenuItem, Me.AdvancedModeToolStripMenuItem, Me.ToolStripMenuItem14, Me.ToolStripMenuItem4, Me.ToolStripMenuItem6, Me.ToolStripMenuItem9, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.MEcmdToolStripMenuItem, Me.UploadPicturesToFlickrToolStripMenuItem, Me.UploadToPicasaToolStripMenuItem, Me.ToolStripMenuItem5, Me.OptionsToolStripMenuItem1})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'OpenMetaEditorWizardToolStripMenuItem
        '
        Me.OpenMetaEditorWizardToolStripMenuItem.Image = My.Resources.Resources.peach_wizard
        Me.OpenMetaEditorWizardToolStripMenuItem.Name = "OpenMetaEditorWizardToolStripMenuItem"
        resources.ApplyResources(Me.OpenMetaEditorWizardToolStripMenuItem, "OpenMetaEditorWizardToolStripMenuItem")
        '
        'AdvancedModeToolStripMenuItem
        '
        Me.AdvancedModeToolStripMenuItem.Image = My.Resources.Resources.cool16
        Me.AdvancedModeToolStripMenuItem.Name = "AdvancedModeToolStripMenuItem"
        resources.ApplyResources(Me.AdvancedModeToolStripMenuItem, "AdvancedModeToolStripMenuItem")
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        resources.ApplyResources(Me.ToolStripMenuItem14, "ToolStripMenuItem14")
        '
        'ToolStripMenuItem4
        '
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'ToolStripMenuItem6
        '
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        '
        'ToolStripMenuItem7
        '
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        '
        'ToolStripMenuItem8
        '
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        '
        'MEcmdToolStripMenuItem
        '
        Me.MEcmdToolStripMenuItem.Image = My.Resources.Resources.command_prompt_16
        Me.MEcmdToolStripMenuItem.Name = "MEcmdToolStripMenuItem"
        resources.ApplyResources(Me.MEcmdToolStripMenuItem, "MEcmdToolStripMenuItem")
        '
        'UploadPicturesToFlickrToolStripMenuItem
        '
        Me.UploadPicturesToFlickrToolStripMenuItem.Image = My.Resources.Resources.flickr_icon16
        Me.UploadPicturesToFlickrToolStripMenuItem.Name = "UploadPicturesToFlickrToolStripMenuItem"
        resources.ApplyResources(Me.UploadPicturesToFlickrToolStripMenuItem, "UploadPicturesToFlickrToolStripMenuItem")
        '
        'UploadToPicasaToolStripMenuItem
        '
        Me.UploadToPicasaToolStripMenuItem.Image = My.Resources.Resources.picasa16
        Me.UploadToPicasaToolStripMenuItem.Name = "UploadToPicasaToolStripMenuItem"
        resources.ApplyResources(Me.UploadToPicasaToolStripMenuItem, "UploadToPicasaToolStripMenuItem")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'OptionsToolStripMenuItem1
        '
        resources.ApplyResources(Me.OptionsToolStripMenuItem1, "OptionsToolStripMenuItem1")
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.WebSiteToolStripMenuItem, Me.SupportForumToolStripMenuItem, Me.CreditsToolStripMenuItem, Me.ToolStripMenuItem2, Me.DonateToolStripMenuItem, Me.CheckNewVersionToolStripMenuItem, Me.AboutToolStripMenuItem1})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        resources.ApplyResources(Me.HelpToolStripMenuItem1, "HelpToolStripMenuItem1")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'WebSiteToolStripMenuItem
        '
        Me.WebSiteToolStripMenuItem.Name = "WebSiteToolStripMenuItem"
        resources.ApplyResources(Me.WebSiteToolStripMenuItem, "WebSiteToolStripMenuItem")
        '
        'SupportForumToolStripMenuItem
        '
        Me.SupportForumToolStripMenuItem.Name = "SupportForumToolStripMenuItem"
        resources.ApplyResources(Me.SupportForumToolStripMenuItem, "SupportForumToolStripMenuItem")
        '
        'CreditsToolStripMenuItem
        '
        Me.CreditsToolStripMenuItem.Name = "CreditsToolStripMenuItem"
        resources.ApplyResources(Me.CreditsToolStripMenuItem, "CreditsToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'DonateToolStripMenuItem
        '
        resources.ApplyResources(Me.DonateToolStripMenuItem, "DonateToolStripMenuItem")
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        '
        'CheckNewVersionToolStripMenuItem
        '
        Me.CheckNewVersionToolStripMenuItem.Image = My.Resources.Resources.Package_download16
        Me.CheckNewVersionToolStripMenuItem.Name = "CheckNewVersionToolStripMenuItem"
        resources.ApplyResources(Me.CheckNewVersionToolStripMenuItem, "CheckNewVersionToolStripMenuItem")
        '
        'AboutToolStripMenuItem1
        '
        resources.ApplyResources(Me.AboutToolStripMenuItem1, "AboutToolStripMenuItem1")
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar, Me.StatusBarPane_mode, Me.pb})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'StatusBar
        '
        Me.StatusBar.Name = "StatusBar"
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Spring = True
        '
        'StatusBarPane_mode
        '
        resources.ApplyResources(Me.StatusBarPane_mode, "StatusBarPane_mode")
        Me.StatusBarPane_mode.Name = "StatusBarPane_mode"
        '
        'pb
        '
        Me.pb.ForeColor = System.Drawing.Color.GreenYellow
        Me.pb.Name = "pb"
        resources.ApplyResources(Me.pb, "pb")
        '
        'ToolStripSplitButton4
        '
        Me.ToolStripSplitButton4.Name = "ToolStripSplitButton4"
        resources.ApplyResources(Me.ToolStripSplitButton4, "ToolStripSplitButton4")
        '
        'Form1
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaskPane1.ResumeLayout(False)
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando1.ResumeLayout(False)
        Me.Expando1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando3.ResumeLayout(False)
        Me.Expando3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando2.ResumeLayout(False)
        Me.Expando2.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.ContextMenuChanges.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tab_preview.ResumeLayout(False)
        Me.tab_preview.PerformLayout()
        Me.preview_panel.ResumeLayout(False)
        CType(Me.nahled, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.tab_browser.ResumeLayout(False)
        Me.tab_browser.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.tab_log.ResumeLayout(False)
        Me.tab_log.PerformLayout()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
