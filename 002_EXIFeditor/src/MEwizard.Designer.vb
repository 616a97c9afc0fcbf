<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MEwizard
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
    Private Components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MEwizard))
        Me.Wizard1 = New Gui.Wizard.Wizard()
        Me.WizardPage1 = New Gui.Wizard.WizardPage()
        Me.InfoPage1 = New Gui.Wizard.InfoPage()
        Me.WizardPage6 = New Gui.Wizard.WizardPage()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.WizardPage5 = New Gui.Wizard.WizardPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tree_summary = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.Components)
        Me.WizardPage4 = New Gui.Wizard.WizardPage()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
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
        Me.shift_date_btn = New Glass.GlassButton()
        Me.change_text_btn = New Glass.GlassButton()
        Me.Header1 = New Gui.Wizard.Header()
        Me.descr = New System.Windows.Forms.Label()
        Me.LoadingCircle1 = New MRG.Controls.UI.LoadingCircle()
        Me.Wizard1.SuspendLayout()
        Me.WizardPage1.SuspendLayout()
        Me.WizardPage6.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage4.SuspendLayout()
        Me.WizardPage3.SuspendLayout()
        Me.WizardPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        Me.Wizard1.Controls.Add(Me.WizardPage1)
        Me.Wizard1.Controls.Add(Me.WizardPage6)
        Me.Wizard1.Controls.Add(Me.WizardPage5)
        Me.Wizard1.Controls.Add(Me.WizardPage4)
        Me.Wizard1.Controls.Add(Me.WizardPage3)
        Me.Wizard1.Controls.Add(Me.WizardPage2)
        resources.ApplyResources(Me.Wizard1, "Wizard1")
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New Gui.Wizard.WizardPage() {Me.WizardPage1, Me.WizardPage2, Me.WizardPage3, Me.WizardPage4, Me.WizardPage5, Me.WizardPage6})
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.InfoPage1)
        resources.ApplyResources(Me.WizardPage1, "WizardPage1")
        Me.WizardPage1.IsFinishPage = False
        Me.WizardPage1.Name = "WizardPage1"
        '
        'InfoPage1
        '
        Me.InfoPage1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.InfoPage1, "InfoPage1")
        Me.InfoPage1.Image = Nothing
        Me.InfoPage1.Name = "InfoPage1"
        Me.InfoPage1.PageText = "Tento průvodce Vám pomůže se změnou často používaných metadat v fotografiích v ně" & _
            "kolika jednoduchých krocích. Postupujte podle instrukcí."
        Me.InfoPage1.PageTitle = "Welcome in MetaEditor wizard!"
        '
        'WizardPage6
        '
        Me.WizardPage6.Controls.Add(Me.dgv)
        resources.ApplyResources(Me.WizardPage6, "WizardPage6")
        Me.WizardPage6.IsFinishPage = True
        Me.WizardPage6.Name = "WizardPage6"
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeRows = False
        Me.dgv.BackgroundColor = System.Drawing.Color.White
        Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgv, "dgv")
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        Me.dgv.RowTemplate.Height = 30
        Me.dgv.ShowEditingIcon = False
        '
        'WizardPage5
        '
        Me.WizardPage5.Controls.Add(Me.Label1)
        Me.WizardPage5.Controls.Add(Me.PictureBox1)
        Me.WizardPage5.Controls.Add(Me.tree_summary)
        resources.ApplyResources(Me.WizardPage5, "WizardPage5")
        Me.WizardPage5.IsFinishPage = False
        Me.WizardPage5.Name = "WizardPage5"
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
        resources.ApplyResources(Me.tree_summary, "tree_summary")
        Me.tree_summary.ImageList = Me.ImageList1
        Me.tree_summary.LineColor = System.Drawing.Color.Gray
        Me.tree_summary.Name = "tree_summary"
        Me.tree_summary.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("tree_summary.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("tree_summary.Nodes1"), System.Windows.Forms.TreeNode)})
        ' Mono's TreeNode deserializer drops Name, which BuildSummary looks the nodes up by
        Me.tree_summary.Nodes(0).Name = "files_node"
        Me.tree_summary.Nodes(1).Name = "action_node"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "photobook16.png")
        Me.ImageList1.Images.SetKeyName(1, "cp16.png")
        '
        'WizardPage4
        '
        Me.WizardPage4.Controls.Add(Me.FlowLayoutPanel2)
        Me.WizardPage4.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.WizardPage4, "WizardPage4")
        Me.WizardPage4.IsFinishPage = False
        Me.WizardPage4.Name = "WizardPage4"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'WizardPage3
        '
        Me.WizardPage3.Controls.Add(Me.LinkLabel3)
        Me.WizardPage3.Controls.Add(Me.LinkLabel2)
        Me.WizardPage3.Controls.Add(Me.LinkLabel1)
        Me.WizardPage3.Controls.Add(Me.seznam_fotek)
        resources.ApplyResources(Me.WizardPage3, "WizardPage3")
        Me.WizardPage3.IsFinishPage = False
        Me.WizardPage3.Name = "WizardPage3"
        '
        'LinkLabel3
        '
        resources.ApplyResources(Me.LinkLabel3, "LinkLabel3")
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabStop = True
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'seznam_fotek
        '
        resources.ApplyResources(Me.seznam_fotek, "seznam_fotek")
        Me.seznam_fotek.BackColor = System.Drawing.Color.LightGray
        Me.seznam_fotek.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.seznam_fotek.Name = "seznam_fotek"
        '
        'WizardPage2
        '
        Me.WizardPage2.Controls.Add(Me.Label4)
        Me.WizardPage2.Controls.Add(Me.Label3)
        Me.WizardPage2.Controls.Add(Me.Label2)
        Me.WizardPage2.Controls.Add(Me.PictureBox2)
        Me.WizardPage2.Controls.Add(Me.shift_date_btn)
        Me.WizardPage2.Controls.Add(Me.change_text_btn)
        resources.ApplyResources(Me.WizardPage2, "WizardPage2")
        Me.WizardPage2.IsFinishPage = False
        Me.WizardPage2.Name = "WizardPage2"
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.LightGray
        Me.Label2.Name = "Label2"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'shift_date_btn
        '
        Me.shift_date_btn.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.shift_date_btn, "shift_date_btn")
        Me.shift_date_btn.GlowColor = System.Drawing.Color.Orange
        Me.shift_date_btn.Image = Global.EXIFeditor.My.Resources.Resources.Picture_shift_date_64
        Me.shift_date_btn.Name = "shift_date_btn"
        Me.shift_date_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.shift_date_btn.Tag = "173"
        '
        'change_text_btn
        '
        Me.change_text_btn.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.change_text_btn, "change_text_btn")
        Me.change_text_btn.GlowColor = System.Drawing.Color.Orange
        Me.change_text_btn.Image = Global.EXIFeditor.My.Resources.Resources.Picture_edit_64
        Me.change_text_btn.Name = "change_text_btn"
        Me.change_text_btn.OuterBorderColor = System.Drawing.Color.Silver
        Me.change_text_btn.Tag = "172"
        '
        'Header1
        '
        Me.Header1.BackColor = System.Drawing.SystemColors.Control
        Me.Header1.CausesValidation = False
        Me.Header1.Description = "Let's change metadata simplest way!"
        Me.Header1.Image = CType(resources.GetObject("Header1.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.Header1, "Header1")
        Me.Header1.Name = "Header1"
        Me.Header1.Title = TitulekOkna
        '
        'descr
        '
        resources.ApplyResources(Me.descr, "descr")
        Me.descr.Name = "descr"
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
        'MEwizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.LoadingCircle1)
        Me.Controls.Add(Me.descr)
        Me.Controls.Add(Me.Wizard1)
        Me.Controls.Add(Me.Header1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MEwizard"
        Me.Tag = ""
        Me.Wizard1.ResumeLayout(False)
        Me.WizardPage1.ResumeLayout(False)
        Me.WizardPage6.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage5.ResumeLayout(False)
        Me.WizardPage5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage4.ResumeLayout(False)
        Me.WizardPage3.ResumeLayout(False)
        Me.WizardPage3.PerformLayout()
        Me.WizardPage2.ResumeLayout(False)
        Me.WizardPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Wizard1 As Gui.Wizard.Wizard
    Friend WithEvents WizardPage1 As Gui.Wizard.WizardPage
    Friend WithEvents InfoPage1 As Gui.Wizard.InfoPage
    Friend WithEvents WizardPage2 As Gui.Wizard.WizardPage
    Friend WithEvents Header1 As Gui.Wizard.Header
    Friend WithEvents change_text_btn As Glass.GlassButton
    Friend WithEvents shift_date_btn As Glass.GlassButton
    Friend WithEvents WizardPage3 As Gui.Wizard.WizardPage
    Friend WithEvents descr As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents seznam_fotek As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents WizardPage4 As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage6 As Gui.Wizard.WizardPage
    Friend WithEvents WizardPage5 As Gui.Wizard.WizardPage
    Friend WithEvents tree_summary As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgv As DataGridView
    Friend WithEvents LoadingCircle1 As MRG.Controls.UI.LoadingCircle
    Friend WithEvents LinkLabel3 As LinkLabel
End Class
