<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class geotagger_options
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
        Me.tz_windows_rb = New System.Windows.Forms.RadioButton()
        Me.tz_custom_rb = New System.Windows.Forms.RadioButton()
        Me.timezone_cb = New System.Windows.Forms.ComboBox()
        Me.dst_chb = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.interval_nud = New System.Windows.Forms.NumericUpDown()
        Me.detail_chb = New System.Windows.Forms.CheckBox()
        Me.info_marker_chb = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.line_width_nud = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.line_color_btn = New System.Windows.Forms.Button()
        Me.altitude_chb = New System.Windows.Forms.CheckBox()
        Me.geonames_chb = New System.Windows.Forms.CheckBox()
        Me.quick_preview_chb = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.preview_size_nud = New System.Windows.Forms.NumericUpDown()
        Me.help_chb = New System.Windows.Forms.CheckBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.interval_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.line_width_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.preview_size_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tz_windows_rb)
        Me.GroupBox1.Controls.Add(Me.tz_custom_rb)
        Me.GroupBox1.Controls.Add(Me.timezone_cb)
        Me.GroupBox1.Controls.Add(Me.dst_chb)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(406, 106)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Time zone of the GPX times"
        '
        'tz_windows_rb
        '
        Me.tz_windows_rb.AutoSize = True
        Me.tz_windows_rb.Location = New System.Drawing.Point(15, 22)
        Me.tz_windows_rb.Name = "tz_windows_rb"
        Me.tz_windows_rb.Size = New System.Drawing.Size(190, 17)
        Me.tz_windows_rb.TabIndex = 0
        Me.tz_windows_rb.Text = "Use the time zone of this computer"
        Me.tz_windows_rb.UseVisualStyleBackColor = True
        '
        'tz_custom_rb
        '
        Me.tz_custom_rb.AutoSize = True
        Me.tz_custom_rb.Location = New System.Drawing.Point(15, 48)
        Me.tz_custom_rb.Name = "tz_custom_rb"
        Me.tz_custom_rb.Size = New System.Drawing.Size(80, 17)
        Me.tz_custom_rb.TabIndex = 1
        Me.tz_custom_rb.Text = "Time zone:"
        Me.tz_custom_rb.UseVisualStyleBackColor = True
        '
        'timezone_cb
        '
        Me.timezone_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.timezone_cb.FormattingEnabled = True
        Me.timezone_cb.Location = New System.Drawing.Point(110, 46)
        Me.timezone_cb.Name = "timezone_cb"
        Me.timezone_cb.Size = New System.Drawing.Size(280, 21)
        Me.timezone_cb.TabIndex = 2
        '
        'dst_chb
        '
        Me.dst_chb.AutoSize = True
        Me.dst_chb.Location = New System.Drawing.Point(110, 76)
        Me.dst_chb.Name = "dst_chb"
        Me.dst_chb.Size = New System.Drawing.Size(190, 17)
        Me.dst_chb.TabIndex = 3
        Me.dst_chb.Text = "Daylight saving time (one hour more)"
        Me.dst_chb.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.interval_nud)
        Me.GroupBox2.Controls.Add(Me.detail_chb)
        Me.GroupBox2.Controls.Add(Me.info_marker_chb)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.line_width_nud)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.line_color_btn)
        Me.GroupBox2.Controls.Add(Me.altitude_chb)
        Me.GroupBox2.Controls.Add(Me.geonames_chb)
        Me.GroupBox2.Controls.Add(Me.quick_preview_chb)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.preview_size_nud)
        Me.GroupBox2.Controls.Add(Me.help_chb)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(406, 290)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tracks, map and photos"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Largest gap between photo and track point (min):"
        '
        'interval_nud
        '
        Me.interval_nud.Location = New System.Drawing.Point(310, 23)
        Me.interval_nud.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.interval_nud.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.interval_nud.Name = "interval_nud"
        Me.interval_nud.Size = New System.Drawing.Size(80, 20)
        Me.interval_nud.TabIndex = 1
        Me.interval_nud.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'detail_chb
        '
        Me.detail_chb.AutoSize = True
        Me.detail_chb.Location = New System.Drawing.Point(15, 52)
        Me.detail_chb.Name = "detail_chb"
        Me.detail_chb.Size = New System.Drawing.Size(250, 17)
        Me.detail_chb.TabIndex = 2
        Me.detail_chb.Text = "Low map detail (fewer track points on the map)"
        Me.detail_chb.UseVisualStyleBackColor = True
        '
        'info_marker_chb
        '
        Me.info_marker_chb.AutoSize = True
        Me.info_marker_chb.Location = New System.Drawing.Point(15, 76)
        Me.info_marker_chb.Name = "info_marker_chb"
        Me.info_marker_chb.Size = New System.Drawing.Size(210, 17)
        Me.info_marker_chb.TabIndex = 3
        Me.info_marker_chb.Text = "Show start and end markers of a track"
        Me.info_marker_chb.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Track line width (pixels):"
        '
        'line_width_nud
        '
        Me.line_width_nud.Location = New System.Drawing.Point(310, 101)
        Me.line_width_nud.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.line_width_nud.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.line_width_nud.Name = "line_width_nud"
        Me.line_width_nud.Size = New System.Drawing.Size(80, 20)
        Me.line_width_nud.TabIndex = 5
        Me.line_width_nud.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Track line colour:"
        '
        'line_color_btn
        '
        Me.line_color_btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.line_color_btn.Location = New System.Drawing.Point(310, 127)
        Me.line_color_btn.Name = "line_color_btn"
        Me.line_color_btn.Size = New System.Drawing.Size(80, 23)
        Me.line_color_btn.TabIndex = 7
        Me.line_color_btn.UseVisualStyleBackColor = False
        '
        'altitude_chb
        '
        Me.altitude_chb.AutoSize = True
        Me.altitude_chb.Location = New System.Drawing.Point(15, 160)
        Me.altitude_chb.Name = "altitude_chb"
        Me.altitude_chb.Size = New System.Drawing.Size(260, 17)
        Me.altitude_chb.TabIndex = 8
        Me.altitude_chb.Text = "Find the altitude of the marker (GeoNames)"
        Me.altitude_chb.UseVisualStyleBackColor = True
        '
        'geonames_chb
        '
        Me.geonames_chb.AutoSize = True
        Me.geonames_chb.Location = New System.Drawing.Point(15, 184)
        Me.geonames_chb.Name = "geonames_chb"
        Me.geonames_chb.Size = New System.Drawing.Size(280, 17)
        Me.geonames_chb.TabIndex = 9
        Me.geonames_chb.Text = "Find the nearest city, country and region (GeoNames)"
        Me.geonames_chb.UseVisualStyleBackColor = True
        '
        'quick_preview_chb
        '
        Me.quick_preview_chb.AutoSize = True
        Me.quick_preview_chb.Location = New System.Drawing.Point(15, 208)
        Me.quick_preview_chb.Name = "quick_preview_chb"
        Me.quick_preview_chb.Size = New System.Drawing.Size(260, 17)
        Me.quick_preview_chb.TabIndex = 10
        Me.quick_preview_chb.Text = "Quick preview (show the thumbnail from the list)"
        Me.quick_preview_chb.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 236)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Width of the preview (pixels):"
        '
        'preview_size_nud
        '
        Me.preview_size_nud.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.preview_size_nud.Location = New System.Drawing.Point(310, 233)
        Me.preview_size_nud.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.preview_size_nud.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.preview_size_nud.Name = "preview_size_nud"
        Me.preview_size_nud.Size = New System.Drawing.Size(80, 20)
        Me.preview_size_nud.TabIndex = 12
        Me.preview_size_nud.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'help_chb
        '
        Me.help_chb.AutoSize = True
        Me.help_chb.Location = New System.Drawing.Point(15, 262)
        Me.help_chb.Name = "help_chb"
        Me.help_chb.Size = New System.Drawing.Size(220, 17)
        Me.help_chb.TabIndex = 13
        Me.help_chb.Text = "Show the help page when the map opens"
        Me.help_chb.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(262, 426)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(343, 426)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        '
        'geotagger_options
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(430, 461)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "geotagger_options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Geotagger options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.interval_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.line_width_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.preview_size_nud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tz_windows_rb As System.Windows.Forms.RadioButton
    Friend WithEvents tz_custom_rb As System.Windows.Forms.RadioButton
    Friend WithEvents timezone_cb As System.Windows.Forms.ComboBox
    Friend WithEvents dst_chb As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents interval_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents detail_chb As System.Windows.Forms.CheckBox
    Friend WithEvents info_marker_chb As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents line_width_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents line_color_btn As System.Windows.Forms.Button
    Friend WithEvents altitude_chb As System.Windows.Forms.CheckBox
    Friend WithEvents geonames_chb As System.Windows.Forms.CheckBox
    Friend WithEvents quick_preview_chb As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents preview_size_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents help_chb As System.Windows.Forms.CheckBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
