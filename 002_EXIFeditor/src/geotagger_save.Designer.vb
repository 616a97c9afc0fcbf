<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class geotagger_save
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lat_chb = New System.Windows.Forms.CheckBox()
        Me.lon_chb = New System.Windows.Forms.CheckBox()
        Me.alt_chb = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.city_chb = New System.Windows.Forms.CheckBox()
        Me.city_cb = New System.Windows.Forms.ComboBox()
        Me.country_chb = New System.Windows.Forms.CheckBox()
        Me.country_cb = New System.Windows.Forms.ComboBox()
        Me.region_chb = New System.Windows.Forms.CheckBox()
        Me.region_cb = New System.Windows.Forms.ComboBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Values written into the photos that have changed:"
        Me.Label1.AutoSize = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lat_chb)
        Me.GroupBox1.Controls.Add(Me.lon_chb)
        Me.GroupBox1.Controls.Add(Me.alt_chb)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(406, 74)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.Text = "GPS"
        Me.GroupBox1.TabStop = False
        '
        'lat_chb
        '
        Me.lat_chb.Location = New System.Drawing.Point(15, 22)
        Me.lat_chb.Name = "lat_chb"
        Me.lat_chb.Size = New System.Drawing.Size(150, 17)
        Me.lat_chb.TabIndex = 0
        Me.lat_chb.Text = "Latitude"
        Me.lat_chb.AutoSize = True
        Me.lat_chb.UseVisualStyleBackColor = True
        Me.lat_chb.Checked = True
        Me.lat_chb.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'lon_chb
        '
        Me.lon_chb.Location = New System.Drawing.Point(140, 22)
        Me.lon_chb.Name = "lon_chb"
        Me.lon_chb.Size = New System.Drawing.Size(150, 17)
        Me.lon_chb.TabIndex = 1
        Me.lon_chb.Text = "Longitude"
        Me.lon_chb.AutoSize = True
        Me.lon_chb.UseVisualStyleBackColor = True
        Me.lon_chb.Checked = True
        Me.lon_chb.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'alt_chb
        '
        Me.alt_chb.Location = New System.Drawing.Point(265, 22)
        Me.alt_chb.Name = "alt_chb"
        Me.alt_chb.Size = New System.Drawing.Size(150, 17)
        Me.alt_chb.TabIndex = 2
        Me.alt_chb.Text = "Altitude"
        Me.alt_chb.AutoSize = True
        Me.alt_chb.UseVisualStyleBackColor = True
        Me.alt_chb.Checked = True
        Me.alt_chb.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(380, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "GPS values go into the EXIF GPS tags."
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.city_chb)
        Me.GroupBox2.Controls.Add(Me.city_cb)
        Me.GroupBox2.Controls.Add(Me.country_chb)
        Me.GroupBox2.Controls.Add(Me.country_cb)
        Me.GroupBox2.Controls.Add(Me.region_chb)
        Me.GroupBox2.Controls.Add(Me.region_cb)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(406, 112)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.Text = "Place names found by GeoNames, and their tags"
        Me.GroupBox2.TabStop = False
        '
        'city_chb
        '
        Me.city_chb.Location = New System.Drawing.Point(15, 24)
        Me.city_chb.Name = "city_chb"
        Me.city_chb.Size = New System.Drawing.Size(150, 17)
        Me.city_chb.TabIndex = 0
        Me.city_chb.Text = "Nearest city"
        Me.city_chb.AutoSize = True
        Me.city_chb.UseVisualStyleBackColor = True
        '
        'city_cb
        '
        Me.city_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.city_cb.FormattingEnabled = True
        Me.city_cb.Location = New System.Drawing.Point(140, 22)
        Me.city_cb.Name = "city_cb"
        Me.city_cb.Size = New System.Drawing.Size(250, 21)
        Me.city_cb.TabIndex = 1
        '
        'country_chb
        '
        Me.country_chb.Location = New System.Drawing.Point(15, 51)
        Me.country_chb.Name = "country_chb"
        Me.country_chb.Size = New System.Drawing.Size(150, 17)
        Me.country_chb.TabIndex = 2
        Me.country_chb.Text = "Country"
        Me.country_chb.AutoSize = True
        Me.country_chb.UseVisualStyleBackColor = True
        '
        'country_cb
        '
        Me.country_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.country_cb.FormattingEnabled = True
        Me.country_cb.Location = New System.Drawing.Point(140, 49)
        Me.country_cb.Name = "country_cb"
        Me.country_cb.Size = New System.Drawing.Size(250, 21)
        Me.country_cb.TabIndex = 3
        '
        'region_chb
        '
        Me.region_chb.Location = New System.Drawing.Point(15, 78)
        Me.region_chb.Name = "region_chb"
        Me.region_chb.Size = New System.Drawing.Size(150, 17)
        Me.region_chb.TabIndex = 4
        Me.region_chb.Text = "Region"
        Me.region_chb.AutoSize = True
        Me.region_chb.UseVisualStyleBackColor = True
        '
        'region_cb
        '
        Me.region_cb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.region_cb.FormattingEnabled = True
        Me.region_cb.Location = New System.Drawing.Point(140, 76)
        Me.region_cb.Name = "region_cb"
        Me.region_cb.Size = New System.Drawing.Size(250, 21)
        Me.region_cb.TabIndex = 5
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(262, 240)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(343, 240)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 4
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'geotagger_save
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(430, 275)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save GPS data"
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Name = "geotagger_save"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lat_chb As System.Windows.Forms.CheckBox
    Friend WithEvents lon_chb As System.Windows.Forms.CheckBox
    Friend WithEvents alt_chb As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents city_chb As System.Windows.Forms.CheckBox
    Friend WithEvents city_cb As System.Windows.Forms.ComboBox
    Friend WithEvents country_chb As System.Windows.Forms.CheckBox
    Friend WithEvents country_cb As System.Windows.Forms.ComboBox
    Friend WithEvents region_chb As System.Windows.Forms.CheckBox
    Friend WithEvents region_cb As System.Windows.Forms.ComboBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
