<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoveTagsWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemoveTagsWizard))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LoadingCircle1 = New MRG.Controls.UI.LoadingCircle()
        Me.Wizard1 = New Gui.Wizard.Wizard()
        Me.wp_exceptions = New Gui.Wizard.WizardPage()
        Me.SearchBox1 = New SearchBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.FlatComboBox2 = New GroupedComboBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgv2 = New System.Windows.Forms.DataGridView()
        Me.wp_zpracovani = New Gui.Wizard.WizardPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tree_summary = New System.Windows.Forms.TreeView()
        Me.wp_summary = New Gui.Wizard.WizardPage()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.wp_predvolby = New Gui.Wizard.WizardPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TiffCompression1 = New TiffCompressionControl.TIFFCompression()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.FlatComboBox1 = New GroupedComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.wp_cilovy_adresar = New Gui.Wizard.WizardPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GlassButton1 = New Glass.GlassButton()
        Me.wp_soubory = New Gui.Wizard.WizardPage()
        Me.WizardPage7 = New Gui.Wizard.WizardPage()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.seznam_fotek = New System.Windows.Forms.FlowLayoutPanel()
        Me.wp_uvod = New Gui.Wizard.WizardPage()
        Me.InfoPage1 = New Gui.Wizard.InfoPage()
        Me.Header1 = New Gui.Wizard.Header()
        Me.descr = New System.Windows.Forms.Label()
        Me.SelectedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Wizard1.SuspendLayout()
        Me.wp_exceptions.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wp_zpracovani.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wp_summary.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wp_predvolby.SuspendLayout()
        Me.wp_cilovy_adresar.SuspendLayout()
        Me.wp_soubory.SuspendLayout()
        Me.WizardPage7.SuspendLayout()
        Me.wp_uvod.SuspendLayout()
        Me.SuspendLayout()
        '
        'LoadingCircle1
        '
        Me.LoadingCircle1.Active = False
        Me.LoadingCircle1.Color = System.Drawing.Color.DodgerBlue
        Me.LoadingCircle1.InnerCircleRadius = 5
        resources.ApplyResources(Me.LoadingCircle1, "LoadingCircle1")
        Me.LoadingCircle1.Name = "LoadingCircle1"
        Me.LoadingCircle1.NumberSpoke = 12
        Me.LoadingCircle1.OuterCircleRadius = 11
        Me.LoadingCircle1.RotationSpeed = 12
        Me.LoadingCircle1.SpokeThickness = 2
        Me.LoadingCircle1.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.MacOSX
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.wp_exceptions)
        Me.Wizard1.Controls.Add(Me.wp_predvolby)
        Me.Wizard1.Controls.Add(Me.wp_cilovy_adresar)
        Me.Wizard1.Controls.Add(Me.wp_soubory)
        Me.Wizard1.Controls.Add(Me.wp_uvod)
        Me.Wizard1.Controls.Add(Me.wp_summary)
        Me.Wizard1.Controls.Add(Me.wp_zpracovani)
        resources.ApplyResources(Me.Wizard1, "Wizard1")
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New Gui.Wizard.WizardPage() {Me.wp_uvod, Me.wp_soubory, Me.wp_cilovy_adresar, Me.wp_predvolby, Me.wp_exceptions, Me.wp_zpracovani, Me.wp_summary})
        '
        'wp_exceptions
        '
        Me.wp_exceptions.Controls.Add(Me.SearchBox1)
        Me.wp_exceptions.Controls.Add(Me.PictureBox2)
        Me.wp_exceptions.Controls.Add(Me.PictureBox3)
        Me.wp_exceptions.Controls.Add(Me.FlatComboBox2)
        Me.wp_exceptions.Controls.Add(Me.CheckBox5)
        Me.wp_exceptions.Controls.Add(Me.CheckBox4)
        Me.wp_exceptions.Controls.Add(Me.CheckBox3)
        Me.wp_exceptions.Controls.Add(Me.RadioButton1)
        Me.wp_exceptions.Controls.Add(Me.RadioButton2)
        Me.wp_exceptions.Controls.Add(Me.Label4)
        Me.wp_exceptions.Controls.Add(Me.dgv2)
        resources.ApplyResources(Me.wp_exceptions, "wp_exceptions")
        Me.wp_exceptions.IsFinishPage = False
        Me.wp_exceptions.Name = "wp_exceptions"
        '
        'SearchBox1
        '
        resources.ApplyResources(Me.SearchBox1, "SearchBox1")
        Me.SearchBox1.Name = "SearchBox1"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.EXIFeditor.My.Resources.Resources.save_24_d
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.EXIFeditor.My.Resources.Resources.delete_x_24_d
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'FlatComboBox2
        '
        Me.FlatComboBox2.BackColor = System.Drawing.Color.Bisque
        Me.FlatComboBox2.DisplayMember = "text"
        resources.ApplyResources(Me.FlatComboBox2, "FlatComboBox2")
        Me.FlatComboBox2.FormattingEnabled = True
        Me.FlatComboBox2.Name = "FlatComboBox2"
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Name = "Label4"
        '
        'dgv2
        '
        Me.dgv2.AllowUserToAddRows = False
        Me.dgv2.AllowUserToDeleteRows = False
        Me.dgv2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv2.BackgroundColor = System.Drawing.Color.White
        resources.ApplyResources(Me.dgv2, "dgv2")
        Me.dgv2.Name = "dgv2"
        Me.dgv2.RowHeadersVisible = False
        Me.dgv2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'wp_zpracovani
        '
        Me.wp_zpracovani.Controls.Add(Me.Label1)
        Me.wp_zpracovani.Controls.Add(Me.PictureBox1)
        Me.wp_zpracovani.Controls.Add(Me.tree_summary)
        resources.ApplyResources(Me.wp_zpracovani, "wp_zpracovani")
        Me.wp_zpracovani.IsFinishPage = False
        Me.wp_zpracovani.Name = "wp_zpracovani"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.LightGray
        Me.Label1.Name = "Label1"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'tree_summary
        '
        Me.tree_summary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tree_summary.LineColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.tree_summary, "tree_summary")
        Me.tree_summary.Name = "tree_summary"
        Me.tree_summary.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("tree_summary.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tree_summary.Nodes1"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tree_summary.Nodes2"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tree_summary.Nodes3"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tree_summary.Nodes4"), System.Windows.Forms.TreeNode)})
        ' Mono's TreeNode deserializer drops Name, which the summary looks the nodes up by
        Me.tree_summary.Nodes(0).Name = "files_node"
        Me.tree_summary.Nodes(1).Name = "action_node"
        Me.tree_summary.Nodes(2).Name = "dest_node"
        Me.tree_summary.Nodes(3).Name = "options_node"
        Me.tree_summary.Nodes(4).Name = "exceptions_node"
        '
        'wp_summary
        '
        Me.wp_summary.Controls.Add(Me.dgv)
        resources.ApplyResources(Me.wp_summary, "wp_summary")
        Me.wp_summary.IsFinishPage = True
        Me.wp_summary.Name = "wp_summary"
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgv.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgv.BackgroundColor = System.Drawing.Color.White
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgv, "dgv")
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        Me.dgv.RowHeadersVisible = False
        Me.dgv.RowTemplate.Height = 30
        Me.dgv.ShowEditingIcon = False
        '
        'wp_predvolby
        '
        Me.wp_predvolby.Controls.Add(Me.Label3)
        Me.wp_predvolby.Controls.Add(Me.LinkLabel1)
        Me.wp_predvolby.Controls.Add(Me.TiffCompression1)
        Me.wp_predvolby.Controls.Add(Me.CheckBox2)
        Me.wp_predvolby.Controls.Add(Me.FlatComboBox1)
        Me.wp_predvolby.Controls.Add(Me.TextBox2)
        Me.wp_predvolby.Controls.Add(Me.CheckBox1)
        resources.ApplyResources(Me.wp_predvolby, "wp_predvolby")
        Me.wp_predvolby.IsFinishPage = False
        Me.wp_predvolby.Name = "wp_predvolby"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Name = "Label3"
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'TiffCompression1
        '
        resources.ApplyResources(Me.TiffCompression1, "TiffCompression1")
        Me.TiffCompression1.Name = "TiffCompression1"
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'FlatComboBox1
        '
        Me.FlatComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.FlatComboBox1, "FlatComboBox1")
        Me.FlatComboBox1.FormattingEnabled = True
        Me.FlatComboBox1.Name = "FlatComboBox1"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'wp_cilovy_adresar
        '
        Me.wp_cilovy_adresar.Controls.Add(Me.TextBox1)
        Me.wp_cilovy_adresar.Controls.Add(Me.Label2)
        Me.wp_cilovy_adresar.Controls.Add(Me.GlassButton1)
        resources.ApplyResources(Me.wp_cilovy_adresar, "wp_cilovy_adresar")
        Me.wp_cilovy_adresar.IsFinishPage = False
        Me.wp_cilovy_adresar.Name = "wp_cilovy_adresar"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Name = "Label2"
        '
        'GlassButton1
        '
        resources.ApplyResources(Me.GlassButton1, "GlassButton1")
        Me.GlassButton1.Name = "GlassButton1"
        '
        'wp_soubory
        '
        Me.wp_soubory.Controls.Add(Me.WizardPage7)
        resources.ApplyResources(Me.wp_soubory, "wp_soubory")
        Me.wp_soubory.IsFinishPage = False
        Me.wp_soubory.Name = "wp_soubory"
        '
        'WizardPage7
        '
        Me.WizardPage7.Controls.Add(Me.LinkLabel4)
        Me.WizardPage7.Controls.Add(Me.LinkLabel5)
        Me.WizardPage7.Controls.Add(Me.LinkLabel6)
        Me.WizardPage7.Controls.Add(Me.seznam_fotek)
        resources.ApplyResources(Me.WizardPage7, "WizardPage7")
        Me.WizardPage7.IsFinishPage = False
        Me.WizardPage7.Name = "WizardPage7"
        '
        'LinkLabel4
        '
        resources.ApplyResources(Me.LinkLabel4, "LinkLabel4")
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.TabStop = True
        '
        'LinkLabel5
        '
        resources.ApplyResources(Me.LinkLabel5, "LinkLabel5")
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.TabStop = True
        '
        'LinkLabel6
        '
        resources.ApplyResources(Me.LinkLabel6, "LinkLabel6")
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.TabStop = True
        '
        'seznam_fotek
        '
        resources.ApplyResources(Me.seznam_fotek, "seznam_fotek")
        Me.seznam_fotek.BackColor = System.Drawing.Color.LightGray
        Me.seznam_fotek.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.seznam_fotek.Name = "seznam_fotek"
        '
        'wp_uvod
        '
        Me.wp_uvod.Controls.Add(Me.InfoPage1)
        resources.ApplyResources(Me.wp_uvod, "wp_uvod")
        Me.wp_uvod.IsFinishPage = False
        Me.wp_uvod.Name = "wp_uvod"
        '
        'InfoPage1
        '
        Me.InfoPage1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.InfoPage1, "InfoPage1")
        Me.InfoPage1.Image = Nothing
        Me.InfoPage1.Name = "InfoPage1"
        Me.InfoPage1.PageText = "Tento průvodce Vám pomůže se změnou často používaných metadat v fotografiích v ne" & _
    "kolika jednoduchých krocích. Postupujte podle instrukcí."
        Me.InfoPage1.PageTitle = "Welcome in MetaEditor wizard!"
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "This wizard helps you remove some or all tags from photos"
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.Header1, "Header1")
        Me.Header1.Name = "Header1"
        Me.Header1.Title = "Remove tag wizard"
        '
        'descr
        '
        resources.ApplyResources(Me.descr, "descr")
        Me.descr.Name = "descr"
        '
        'SelectedDataGridViewCheckBoxColumn
        '
        Me.SelectedDataGridViewCheckBoxColumn.DataPropertyName = "selected"
        resources.ApplyResources(Me.SelectedDataGridViewCheckBoxColumn, "SelectedDataGridViewCheckBoxColumn")
        Me.SelectedDataGridViewCheckBoxColumn.Name = "SelectedDataGridViewCheckBoxColumn"
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        resources.ApplyResources(Me.IDDataGridViewTextBoxColumn, "IDDataGridViewTextBoxColumn")
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "name"
        resources.ApplyResources(Me.NameDataGridViewTextBoxColumn, "NameDataGridViewTextBoxColumn")
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ValueDataGridViewTextBoxColumn
        '
        Me.ValueDataGridViewTextBoxColumn.DataPropertyName = "value"
        resources.ApplyResources(Me.ValueDataGridViewTextBoxColumn, "ValueDataGridViewTextBoxColumn")
        Me.ValueDataGridViewTextBoxColumn.Name = "ValueDataGridViewTextBoxColumn"
        Me.ValueDataGridViewTextBoxColumn.ReadOnly = True
        '
        'RemoveTagsWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.descr)
        Me.Controls.Add(Me.LoadingCircle1)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "RemoveTagsWizard"
        Me.ShowIcon = False
        Me.Wizard1.ResumeLayout(False)
        Me.wp_exceptions.ResumeLayout(False)
        Me.wp_exceptions.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wp_zpracovani.ResumeLayout(False)
        Me.wp_zpracovani.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wp_summary.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wp_predvolby.ResumeLayout(False)
        Me.wp_predvolby.PerformLayout()
        Me.wp_cilovy_adresar.ResumeLayout(False)
        Me.wp_cilovy_adresar.PerformLayout()
        Me.wp_soubory.ResumeLayout(False)
        Me.WizardPage7.ResumeLayout(False)
        Me.WizardPage7.PerformLayout()
        Me.wp_uvod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LoadingCircle1 As MRG.Controls.UI.LoadingCircle
    Friend WithEvents Wizard1 As Gui.Wizard.Wizard
    Friend WithEvents wp_uvod As Gui.Wizard.WizardPage
    Friend WithEvents InfoPage1 As Gui.Wizard.InfoPage
    Friend WithEvents wp_summary As Gui.Wizard.WizardPage
    Friend WithEvents dgv As DataGridView
    Friend WithEvents wp_cilovy_adresar As Gui.Wizard.WizardPage
    Friend WithEvents wp_zpracovani As Gui.Wizard.WizardPage
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents tree_summary As TreeView
    Friend WithEvents Header1 As Gui.Wizard.Header
    Friend WithEvents descr As Label
    Friend WithEvents wp_soubory As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage7 As Gui.Wizard.WizardPage
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents LinkLabel5 As LinkLabel
    Friend WithEvents LinkLabel6 As LinkLabel
    Friend WithEvents seznam_fotek As FlowLayoutPanel
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GlassButton1 As Glass.GlassButton
    Friend WithEvents wp_predvolby As Gui.Wizard.WizardPage
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents TiffCompression1 As TiffCompressionControl.TIFFCompression
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents FlatComboBox1 As GroupedComboBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents wp_exceptions As Gui.Wizard.WizardPage
    Friend WithEvents Label4 As Label
    Friend WithEvents FlatComboBox2 As GroupedComboBox
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents dgv2 As DataGridView
    Friend WithEvents SelectedDataGridViewCheckBoxColumn As DataGridViewCheckBoxColumn
    Friend WithEvents IDDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents NameDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ValueDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents IDDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents ExifData As ExifData
    Friend WithEvents MDXMLclass As MDXMLclass
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents IDDataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents IconDataGridViewImageColumn As DataGridViewImageColumn
    Friend WithEvents FilenameDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ResultDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents SearchBox1 As SearchBox
End Class
