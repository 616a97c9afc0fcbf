Partial Class geotagger
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(geotagger))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TaskPane1 = New XPExplorerBar.TaskPane()
        Me.Expando1 = New XPExplorerBar.Expando()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssignToPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowOnMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreviewPictureBtn = New System.Windows.Forms.ToolStripButton()
        Me.AssignTopushpinBtn = New System.Windows.Forms.ToolStripButton()
        Me.ShowOnMapBtn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.Expando2 = New XPExplorerBar.Expando()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.gpstree = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.weather_panel = New System.Windows.Forms.Panel()
        Me.TaskPane2 = New XPExplorerBar.TaskPane()
        Me.Expando3 = New XPExplorerBar.Expando()
        Me.pocasi_img = New System.Windows.Forms.PictureBox()
        Me.teplota_lbl = New System.Windows.Forms.Label()
        Me.humidity_ti = New XPExplorerBar.TaskItem()
        Me.pressure_ti = New XPExplorerBar.TaskItem()
        Me.station_ti = New XPExplorerBar.TaskItem()
        Me.wind_img = New System.Windows.Forms.PictureBox()
        Me.wind_speed = New XPExplorerBar.TaskItem()
        Me.condition_itm = New XPExplorerBar.TaskItem()
        Me.img_tabs = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssignToPinBtn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SelectedPhotosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.save_btn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.CoordModecb = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearFavotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ShowWeatherToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowWikiObjectsNearbyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowPanoramioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status_lat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status_long = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status_alt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaskPane1.SuspendLayout()
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando1.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando2.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.weather_panel.SuspendLayout()
        CType(Me.TaskPane2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaskPane2.SuspendLayout()
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando3.SuspendLayout()
        CType(Me.pocasi_img, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wind_img, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.AllowDrop = True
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.WebBrowser1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.weather_panel)
        '
        'TaskPane1
        '
        resources.ApplyResources(Me.TaskPane1, "TaskPane1")
        Me.TaskPane1.Expandos.AddRange(New XPExplorerBar.Expando() {Me.Expando1, Me.Expando2})
        Me.TaskPane1.UseClassicTheme()
        Me.TaskPane1.Name = "TaskPane1"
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
        Me.Expando1.ExpandedHeight = 300
        Me.Expando1.Items.AddRange(New System.Windows.Forms.Control() {Me.DataGridView2, Me.ToolStrip2})
        Me.Expando1.Name = "Expando1"
        Me.Expando1.Tag = ""
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.DataGridView2, "DataGridView2")
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowPictureToolStripMenuItem, Me.AssignToPointToolStripMenuItem, Me.ShowOnMapToolStripMenuItem, Me.ToolStripMenuItem2, Me.RefreshToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ShowPictureToolStripMenuItem
        '
        resources.ApplyResources(Me.ShowPictureToolStripMenuItem, "ShowPictureToolStripMenuItem")
        Me.ShowPictureToolStripMenuItem.Name = "ShowPictureToolStripMenuItem"
        '
        'AssignToPointToolStripMenuItem
        '
        resources.ApplyResources(Me.AssignToPointToolStripMenuItem, "AssignToPointToolStripMenuItem")
        Me.AssignToPointToolStripMenuItem.Name = "AssignToPointToolStripMenuItem"
        '
        'ShowOnMapToolStripMenuItem
        '
        resources.ApplyResources(Me.ShowOnMapToolStripMenuItem, "ShowOnMapToolStripMenuItem")
        Me.ShowOnMapToolStripMenuItem.Name = "ShowOnMapToolStripMenuItem"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Image = My.Resources.Resources.reload
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        resources.ApplyResources(Me.RefreshToolStripMenuItem, "RefreshToolStripMenuItem")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator5, Me.PreviewPictureBtn, Me.AssignTopushpinBtn, Me.ShowOnMapBtn, Me.ToolStripSeparator3, Me.ToolStripButton4})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Image = My.Resources.Resources.open_document_16_h
        resources.ApplyResources(Me.ToolStripButton9, "ToolStripButton9")
        Me.ToolStripButton9.Name = "ToolStripButton9"
        '
        'ToolStripButton10
        '
        resources.ApplyResources(Me.ToolStripButton10, "ToolStripButton10")
        Me.ToolStripButton10.Name = "ToolStripButton10"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'PreviewPictureBtn
        '
        Me.PreviewPictureBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PreviewPictureBtn, "PreviewPictureBtn")
        Me.PreviewPictureBtn.Name = "PreviewPictureBtn"
        '
        'AssignTopushpinBtn
        '
        Me.AssignTopushpinBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.AssignTopushpinBtn, "AssignTopushpinBtn")
        Me.AssignTopushpinBtn.Name = "AssignTopushpinBtn"
        '
        'ShowOnMapBtn
        '
        Me.ShowOnMapBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ShowOnMapBtn, "ShowOnMapBtn")
        Me.ShowOnMapBtn.Name = "ShowOnMapBtn"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = My.Resources.Resources.reload
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'Expando2
        '
        resources.ApplyResources(Me.Expando2, "Expando2")
        Me.Expando2.Animate = True
        Me.Expando2.CustomHeaderSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando2.CustomHeaderSettings.NormalBorder = New XPExplorerBar.Border(10, 0, 0, 0)
        Me.Expando2.CustomHeaderSettings.NormalGradientEndColor = System.Drawing.Color.LightSkyBlue
        Me.Expando2.CustomHeaderSettings.NormalGradientStartColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Expando2.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.White
        Me.Expando2.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Expando2.CustomHeaderSettings.TitleGradient = True
        Me.Expando2.CustomHeaderSettings.TitleRadius = 5
        Me.Expando2.CustomSettings.NormalBackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Expando2.CustomSettings.NormalBorder = New XPExplorerBar.Border(1, 0, 1, 1)
        Me.Expando2.CustomSettings.NormalBorderColor = System.Drawing.Color.SteelBlue
        Me.Expando2.ExpandedHeight = 440
        Me.Expando2.Items.AddRange(New System.Windows.Forms.Control() {Me.ToolStrip4, Me.gpstree, Me.GroupBox1})
        Me.Expando2.Name = "Expando2"
        Me.Expando2.Tag = ""
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton11, Me.ToolStripButton8, Me.ToolStripSeparator4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator8, Me.ToolStripButton13})
        resources.ApplyResources(Me.ToolStrip4, "ToolStrip4")
        Me.ToolStrip4.Name = "ToolStrip4"
        '
        'ToolStripButton11
        '
        resources.ApplyResources(Me.ToolStripButton11, "ToolStripButton11")
        Me.ToolStripButton11.Name = "ToolStripButton11"
        '
        'ToolStripButton8
        '
        resources.ApplyResources(Me.ToolStripButton8, "ToolStripButton8")
        Me.ToolStripButton8.Image = My.Resources.Resources.folder_closed_16_d
        Me.ToolStripButton8.Name = "ToolStripButton8"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton5, "ToolStripButton5")
        Me.ToolStripButton5.Name = "ToolStripButton5"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = My.Resources.Resources.reload
        resources.ApplyResources(Me.ToolStripButton13, "ToolStripButton13")
        Me.ToolStripButton13.Name = "ToolStripButton13"
        '
        'gpstree
        '
        resources.ApplyResources(Me.gpstree, "gpstree")
        Me.gpstree.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.gpstree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gpstree.ImageList = Me.ImageList1
        Me.gpstree.Name = "gpstree"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "seznam.ico")
        Me.ImageList1.Images.SetKeyName(1, "trail16.png")
        Me.ImageList1.Images.SetKeyName(2, "Flag1RightGreen-icon.png")
        Me.ImageList1.Images.SetKeyName(3, "Flag1RightRed-2.png")
        Me.ImageList1.Images.SetKeyName(4, "Information16.png")
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'WebBrowser1
        '
        resources.ApplyResources(Me.WebBrowser1, "WebBrowser1")
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        '
        'weather_panel
        '
        Me.weather_panel.BackColor = System.Drawing.Color.White
        Me.weather_panel.Controls.Add(Me.TaskPane2)
        resources.ApplyResources(Me.weather_panel, "weather_panel")
        Me.weather_panel.Name = "weather_panel"
        '
        'TaskPane2
        '
        resources.ApplyResources(Me.TaskPane2, "TaskPane2")
        Me.TaskPane2.CustomSettings.GradientEndColor = System.Drawing.Color.White
        Me.TaskPane2.CustomSettings.GradientStartColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TaskPane2.Expandos.AddRange(New XPExplorerBar.Expando() {Me.Expando3})
        Me.TaskPane2.UseClassicTheme()
        Me.TaskPane2.Name = "TaskPane2"
        '
        'Expando3
        '
        resources.ApplyResources(Me.Expando3, "Expando3")
        Me.Expando3.CanCollapse = False
        Me.Expando3.ExpandedHeight = 333
        Me.Expando3.Items.AddRange(New System.Windows.Forms.Control() {Me.pocasi_img, Me.teplota_lbl, Me.humidity_ti, Me.pressure_ti, Me.station_ti, Me.wind_img, Me.wind_speed, Me.condition_itm})
        Me.Expando3.Name = "Expando3"
        Me.Expando3.TitleImage = CType(resources.GetObject("Expando3.TitleImage"), System.Drawing.Image)
        '
        'pocasi_img
        '
        resources.ApplyResources(Me.pocasi_img, "pocasi_img")
        Me.pocasi_img.Name = "pocasi_img"
        Me.pocasi_img.TabStop = False
        '
        'teplota_lbl
        '
        resources.ApplyResources(Me.teplota_lbl, "teplota_lbl")
        Me.teplota_lbl.ForeColor = System.Drawing.Color.DimGray
        Me.teplota_lbl.Name = "teplota_lbl"
        '
        'humidity_ti
        '
        resources.ApplyResources(Me.humidity_ti, "humidity_ti")
        Me.humidity_ti.BackColor = System.Drawing.Color.Transparent
        Me.humidity_ti.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.humidity_ti.Image = Nothing
        Me.humidity_ti.Name = "humidity_ti"
        Me.humidity_ti.UseVisualStyleBackColor = False
        '
        'pressure_ti
        '
        resources.ApplyResources(Me.pressure_ti, "pressure_ti")
        Me.pressure_ti.BackColor = System.Drawing.Color.Transparent
        Me.pressure_ti.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.pressure_ti.Image = Nothing
        Me.pressure_ti.Name = "pressure_ti"
        Me.pressure_ti.UseVisualStyleBackColor = False
        '
        'station_ti
        '
        resources.ApplyResources(Me.station_ti, "station_ti")
        Me.station_ti.AutoEllipsis = True
        Me.station_ti.BackColor = System.Drawing.Color.Transparent
        Me.station_ti.Image = Nothing
        Me.station_ti.Name = "station_ti"
        Me.station_ti.UseVisualStyleBackColor = False
        '
        'wind_img
        '
        resources.ApplyResources(Me.wind_img, "wind_img")
        Me.wind_img.Name = "wind_img"
        Me.wind_img.TabStop = False
        '
        'wind_speed
        '
        resources.ApplyResources(Me.wind_speed, "wind_speed")
        Me.wind_speed.BackColor = System.Drawing.Color.Transparent
        Me.wind_speed.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.wind_speed.Image = Nothing
        Me.wind_speed.Name = "wind_speed"
        Me.wind_speed.UseVisualStyleBackColor = False
        '
        'condition_itm
        '
        resources.ApplyResources(Me.condition_itm, "condition_itm")
        Me.condition_itm.BackColor = System.Drawing.Color.Transparent
        Me.condition_itm.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.condition_itm.Image = Nothing
        Me.condition_itm.Name = "condition_itm"
        Me.condition_itm.UseVisualStyleBackColor = False
        '
        'img_tabs
        '
        Me.img_tabs.ImageStream = CType(resources.GetObject("img_tabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img_tabs.TransparentColor = System.Drawing.Color.Transparent
        Me.img_tabs.Images.SetKeyName(0, "camera_24px.gif")
        Me.img_tabs.Images.SetKeyName(1, "kmines_24px.gif")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton7, Me.ToolStripSeparator6, Me.AssignToPinBtn, Me.ToolStripSeparator1, Me.save_btn, Me.ToolStripButton1, Me.ToolStripButton12, Me.ToolStripButton3, Me.CoordModecb, Me.ToolStripSeparator2, Me.ToolStripButton2, Me.ToolStripDropDownButton1, Me.ToolStripSeparator7, Me.ToolStripSplitButton1})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButton7
        '
        resources.ApplyResources(Me.ToolStripButton7, "ToolStripButton7")
        Me.ToolStripButton7.Name = "ToolStripButton7"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'AssignToPinBtn
        '
        Me.AssignToPinBtn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectedPhotosToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripMenuItem6})
        resources.ApplyResources(Me.AssignToPinBtn, "AssignToPinBtn")
        Me.AssignToPinBtn.Name = "AssignToPinBtn"
        '
        'SelectedPhotosToolStripMenuItem
        '
        resources.ApplyResources(Me.SelectedPhotosToolStripMenuItem, "SelectedPhotosToolStripMenuItem")
        Me.SelectedPhotosToolStripMenuItem.Name = "SelectedPhotosToolStripMenuItem"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'save_btn
        '
        resources.ApplyResources(Me.save_btn, "save_btn")
        Me.save_btn.Name = "save_btn"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = My.Resources.Resources.map_window_hide
        resources.ApplyResources(Me.ToolStripButton12, "ToolStripButton12")
        Me.ToolStripButton12.Name = "ToolStripButton12"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'CoordModecb
        '
        Me.CoordModecb.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CoordModecb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoordModecb.Items.AddRange(New Object() {resources.GetString("CoordModecb.Items"), resources.GetString("CoordModecb.Items1"), resources.GetString("CoordModecb.Items2")})
        Me.CoordModecb.Name = "CoordModecb"
        resources.ApplyResources(Me.CoordModecb, "CoordModecb")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripButton2
        '
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToFavoritesToolStripMenuItem, Me.ClearFavotesToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.ToolStripDropDownButton1.Image = My.Resources.Resources.bookmark24
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'AddToFavoritesToolStripMenuItem
        '
        resources.ApplyResources(Me.AddToFavoritesToolStripMenuItem, "AddToFavoritesToolStripMenuItem")
        Me.AddToFavoritesToolStripMenuItem.Name = "AddToFavoritesToolStripMenuItem"
        '
        'ClearFavotesToolStripMenuItem
        '
        resources.ApplyResources(Me.ClearFavotesToolStripMenuItem, "ClearFavotesToolStripMenuItem")
        Me.ClearFavotesToolStripMenuItem.Name = "ClearFavotesToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowWeatherToolStripMenuItem1, Me.ShowWikiObjectsNearbyToolStripMenuItem, Me.ShowPanoramioToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripSplitButton1, "ToolStripSplitButton1")
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        '
        'ShowWeatherToolStripMenuItem1
        '
        Me.ShowWeatherToolStripMenuItem1.Image = My.Resources.Resources.weather_icon_16
        Me.ShowWeatherToolStripMenuItem1.Name = "ShowWeatherToolStripMenuItem1"
        resources.ApplyResources(Me.ShowWeatherToolStripMenuItem1, "ShowWeatherToolStripMenuItem1")
        '
        'ShowWikiObjectsNearbyToolStripMenuItem
        '
        resources.ApplyResources(Me.ShowWikiObjectsNearbyToolStripMenuItem, "ShowWikiObjectsNearbyToolStripMenuItem")
        Me.ShowWikiObjectsNearbyToolStripMenuItem.Name = "ShowWikiObjectsNearbyToolStripMenuItem"
        '
        'ShowPanoramioToolStripMenuItem
        '
        Me.ShowPanoramioToolStripMenuItem.Image = My.Resources.Resources.panoramio_icon
        Me.ShowPanoramioToolStripMenuItem.Name = "ShowPanoramioToolStripMenuItem"
        resources.ApplyResources(Me.ShowPanoramioToolStripMenuItem, "ShowPanoramioToolStripMenuItem")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status, Me.status_lat, Me.status_long, Me.status_alt, Me.progress})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.ShowItemToolTips = True
        '
        'status
        '
        Me.status.AutoToolTip = True
        Me.status.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        resources.ApplyResources(Me.status, "status")
        Me.status.Name = "status"
        Me.status.Spring = True
        '
        'status_lat
        '
        resources.ApplyResources(Me.status_lat, "status_lat")
        Me.status_lat.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status_lat.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.status_lat.Name = "status_lat"
        '
        'status_long
        '
        resources.ApplyResources(Me.status_long, "status_long")
        Me.status_long.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status_long.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.status_long.Name = "status_long"
        '
        'status_alt
        '
        resources.ApplyResources(Me.status_alt, "status_alt")
        Me.status_alt.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status_alt.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.status_alt.Name = "status_alt"
        '
        'progress
        '
        Me.progress.ForeColor = System.Drawing.Color.DarkGreen
        Me.progress.Name = "progress"
        resources.ApplyResources(Me.progress, "progress")
        '
        'geotagger
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "geotagger"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaskPane1.ResumeLayout(False)
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando1.ResumeLayout(False)
        Me.Expando1.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando2.ResumeLayout(False)
        Me.Expando2.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.weather_panel.ResumeLayout(False)
        CType(Me.TaskPane2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaskPane2.ResumeLayout(False)
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando3.ResumeLayout(False)
        Me.Expando3.PerformLayout()
        CType(Me.pocasi_img, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wind_img, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
