<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class picasa_album
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.alb_picture = New System.Windows.Forms.PictureBox()
        Me.album_name = New System.Windows.Forms.Label()
        Me.album_count = New System.Windows.Forms.Label()
        Me.alb_access = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.alb_date = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        CType(Me.alb_picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'alb_picture
        '
        Me.alb_picture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.alb_picture.Location = New System.Drawing.Point(43, 9)
        Me.alb_picture.Margin = New System.Windows.Forms.Padding(0)
        Me.alb_picture.Name = "alb_picture"
        Me.alb_picture.Size = New System.Drawing.Size(144, 144)
        Me.alb_picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.alb_picture.TabIndex = 0
        Me.alb_picture.TabStop = False
        '
        'album_name
        '
        Me.album_name.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.album_name.ForeColor = System.Drawing.Color.DimGray
        Me.album_name.Location = New System.Drawing.Point(5, 153)
        Me.album_name.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.album_name.Name = "album_name"
        Me.album_name.Size = New System.Drawing.Size(221, 23)
        Me.album_name.TabIndex = 1
        Me.album_name.Text = "name"
        Me.album_name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'album_count
        '
        Me.album_count.AutoSize = True
        Me.album_count.Location = New System.Drawing.Point(5, 189)
        Me.album_count.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.album_count.Name = "album_count"
        Me.album_count.Size = New System.Drawing.Size(34, 13)
        Me.album_count.TabIndex = 2
        Me.album_count.Text = "count"
        Me.album_count.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'alb_access
        '
        Me.alb_access.AutoSize = True
        Me.alb_access.Location = New System.Drawing.Point(5, 202)
        Me.alb_access.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.alb_access.Name = "alb_access"
        Me.alb_access.Size = New System.Drawing.Size(41, 13)
        Me.alb_access.TabIndex = 4
        Me.alb_access.Text = "access"
        Me.alb_access.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'alb_date
        '
        Me.alb_date.AutoSize = True
        Me.alb_date.Location = New System.Drawing.Point(5, 176)
        Me.alb_date.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.alb_date.Name = "alb_date"
        Me.alb_date.Size = New System.Drawing.Size(28, 13)
        Me.alb_date.TabIndex = 5
        Me.alb_date.Text = "date"
        Me.alb_date.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CheckBox1.Location = New System.Drawing.Point(8, 9)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(12, 11)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'picasa_album
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.alb_date)
        Me.Controls.Add(Me.alb_access)
        Me.Controls.Add(Me.album_count)
        Me.Controls.Add(Me.album_name)
        Me.Controls.Add(Me.alb_picture)
        Me.Name = "picasa_album"
        Me.Size = New System.Drawing.Size(229, 220)
        Me.ToolTip1.SetToolTip(Me, "Click on picture to select album")
        CType(Me.alb_picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents alb_picture As System.Windows.Forms.PictureBox
    Friend WithEvents album_name As System.Windows.Forms.Label
    Friend WithEvents album_count As System.Windows.Forms.Label
    Friend WithEvents alb_access As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents alb_date As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

End Class
