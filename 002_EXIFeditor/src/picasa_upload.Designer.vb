<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class picasa_upload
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.user_tb = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.password_tb = New System.Windows.Forms.TextBox()
        Me.login_btn = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.albums_flp = New System.Windows.Forms.FlowLayoutPanel()
        Me.folder_btn = New System.Windows.Forms.Button()
        Me.folder_lbl = New System.Windows.Forms.Label()
        Me.files_clb = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.manual_rb = New System.Windows.Forms.RadioButton()
        Me.caption_tb = New System.Windows.Forms.TextBox()
        Me.tag_rb = New System.Windows.Forms.RadioButton()
        Me.tag_cb = New System.Windows.Forms.ComboBox()
        Me.upload_btn = New System.Windows.Forms.Button()
        Me.pb = New System.Windows.Forms.ProgressBar()
        Me.close_btn = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status_fn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.user_tb)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.password_tb)
        Me.GroupBox1.Controls.Add(Me.login_btn)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(796, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Picasa web albums account"
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "User name:"
        Me.Label1.AutoSize = True
        '
        'user_tb
        '
        Me.user_tb.Location = New System.Drawing.Point(85, 21)
        Me.user_tb.Name = "user_tb"
        Me.user_tb.Size = New System.Drawing.Size(180, 20)
        Me.user_tb.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(280, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Password:"
        Me.Label2.AutoSize = True
        '
        'password_tb
        '
        Me.password_tb.Location = New System.Drawing.Point(345, 21)
        Me.password_tb.Name = "password_tb"
        Me.password_tb.Size = New System.Drawing.Size(160, 20)
        Me.password_tb.TabIndex = 3
        Me.password_tb.UseSystemPasswordChar = True
        '
        'login_btn
        '
        Me.login_btn.Location = New System.Drawing.Point(520, 19)
        Me.login_btn.Name = "login_btn"
        Me.login_btn.Size = New System.Drawing.Size(140, 25)
        Me.login_btn.TabIndex = 4
        Me.login_btn.Text = "Show my albums"
        Me.login_btn.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Albums (click the picture of an album to tick it):"
        Me.Label3.AutoSize = True
        '
        'albums_flp
        '
        Me.albums_flp.AutoScroll = True
        Me.albums_flp.BackColor = System.Drawing.Color.White
        Me.albums_flp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.albums_flp.Location = New System.Drawing.Point(12, 90)
        Me.albums_flp.Name = "albums_flp"
        Me.albums_flp.Size = New System.Drawing.Size(796, 252)
        Me.albums_flp.TabIndex = 2
        '
        'folder_btn
        '
        Me.folder_btn.Location = New System.Drawing.Point(12, 350)
        Me.folder_btn.Name = "folder_btn"
        Me.folder_btn.Size = New System.Drawing.Size(150, 25)
        Me.folder_btn.TabIndex = 3
        Me.folder_btn.Text = "Photos from folder..."
        Me.folder_btn.UseVisualStyleBackColor = True
        '
        'folder_lbl
        '
        Me.folder_lbl.AutoEllipsis = True
        Me.folder_lbl.ForeColor = System.Drawing.Color.DimGray
        Me.folder_lbl.Location = New System.Drawing.Point(170, 356)
        Me.folder_lbl.Name = "folder_lbl"
        Me.folder_lbl.Size = New System.Drawing.Size(638, 13)
        Me.folder_lbl.TabIndex = 4
        Me.folder_lbl.Text = ""
        '
        'files_clb
        '
        Me.files_clb.CheckOnClick = True
        Me.files_clb.FormattingEnabled = True
        Me.files_clb.IntegralHeight = False
        Me.files_clb.Location = New System.Drawing.Point(12, 382)
        Me.files_clb.Name = "files_clb"
        Me.files_clb.Size = New System.Drawing.Size(390, 162)
        Me.files_clb.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.manual_rb)
        Me.GroupBox2.Controls.Add(Me.caption_tb)
        Me.GroupBox2.Controls.Add(Me.tag_rb)
        Me.GroupBox2.Controls.Add(Me.tag_cb)
        Me.GroupBox2.Location = New System.Drawing.Point(418, 376)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(390, 168)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.Text = "Caption of the photos"
        Me.GroupBox2.TabStop = False
        '
        'manual_rb
        '
        Me.manual_rb.Location = New System.Drawing.Point(12, 30)
        Me.manual_rb.Name = "manual_rb"
        Me.manual_rb.Size = New System.Drawing.Size(100, 17)
        Me.manual_rb.TabIndex = 0
        Me.manual_rb.Text = "Text:"
        Me.manual_rb.AutoSize = True
        Me.manual_rb.Checked = True
        Me.manual_rb.TabStop = True
        Me.manual_rb.UseVisualStyleBackColor = True
        '
        'caption_tb
        '
        Me.caption_tb.Location = New System.Drawing.Point(120, 28)
        Me.caption_tb.Name = "caption_tb"
        Me.caption_tb.Size = New System.Drawing.Size(255, 20)
        Me.caption_tb.TabIndex = 1
        '
        'tag_rb
        '
        Me.tag_rb.Location = New System.Drawing.Point(12, 66)
        Me.tag_rb.Name = "tag_rb"
        Me.tag_rb.Size = New System.Drawing.Size(100, 17)
        Me.tag_rb.TabIndex = 2
        Me.tag_rb.Text = "From the tag:"
        Me.tag_rb.AutoSize = True
        Me.tag_rb.UseVisualStyleBackColor = True
        '
        'tag_cb
        '
        Me.tag_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tag_cb.Enabled = False
        Me.tag_cb.FormattingEnabled = True
        Me.tag_cb.Location = New System.Drawing.Point(120, 64)
        Me.tag_cb.Name = "tag_cb"
        Me.tag_cb.Size = New System.Drawing.Size(255, 21)
        Me.tag_cb.TabIndex = 3
        '
        'upload_btn
        '
        Me.upload_btn.Location = New System.Drawing.Point(12, 554)
        Me.upload_btn.Name = "upload_btn"
        Me.upload_btn.Size = New System.Drawing.Size(120, 27)
        Me.upload_btn.TabIndex = 7
        Me.upload_btn.Text = "Upload"
        Me.upload_btn.UseVisualStyleBackColor = True
        '
        'pb
        '
        Me.pb.Location = New System.Drawing.Point(140, 558)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(500, 20)
        Me.pb.TabIndex = 8
        Me.pb.Step = 1
        '
        'close_btn
        '
        Me.close_btn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.close_btn.Location = New System.Drawing.Point(733, 554)
        Me.close_btn.Name = "close_btn"
        Me.close_btn.Size = New System.Drawing.Size(75, 27)
        Me.close_btn.TabIndex = 9
        Me.close_btn.Text = "Close"
        Me.close_btn.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status, Me.status_fn})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 593)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(820, 22)
        Me.StatusStrip1.TabIndex = 10
        '
        'status
        '
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(0, 17)
        '
        'status_fn
        '
        Me.status_fn.Name = "status_fn"
        Me.status_fn.Size = New System.Drawing.Size(0, 17)
        '
        'picasa_upload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.close_btn
        Me.ClientSize = New System.Drawing.Size(820, 615)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Upload to Picasa web albums"
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.albums_flp)
        Me.Controls.Add(Me.folder_btn)
        Me.Controls.Add(Me.folder_lbl)
        Me.Controls.Add(Me.files_clb)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.upload_btn)
        Me.Controls.Add(Me.pb)
        Me.Controls.Add(Me.close_btn)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "picasa_upload"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents user_tb As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents password_tb As System.Windows.Forms.TextBox
    Friend WithEvents login_btn As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents albums_flp As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents folder_btn As System.Windows.Forms.Button
    Friend WithEvents folder_lbl As System.Windows.Forms.Label
    Friend WithEvents files_clb As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents manual_rb As System.Windows.Forms.RadioButton
    Friend WithEvents caption_tb As System.Windows.Forms.TextBox
    Friend WithEvents tag_rb As System.Windows.Forms.RadioButton
    Friend WithEvents tag_cb As System.Windows.Forms.ComboBox
    Friend WithEvents upload_btn As System.Windows.Forms.Button
    Friend WithEvents pb As System.Windows.Forms.ProgressBar
    Friend WithEvents close_btn As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status_fn As System.Windows.Forms.ToolStripStatusLabel

End Class
