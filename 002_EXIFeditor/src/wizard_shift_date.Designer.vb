<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wizard_shift_date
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
        Me.forward_rb = New System.Windows.Forms.RadioButton()
        Me.back_rb = New System.Windows.Forms.RadioButton()
        Me.year_lbl = New System.Windows.Forms.Label()
        Me.year_nud = New System.Windows.Forms.NumericUpDown()
        Me.month_lbl = New System.Windows.Forms.Label()
        Me.month_nud = New System.Windows.Forms.NumericUpDown()
        Me.day_lbl = New System.Windows.Forms.Label()
        Me.day_nud = New System.Windows.Forms.NumericUpDown()
        Me.hour_lbl = New System.Windows.Forms.Label()
        Me.hour_nud = New System.Windows.Forms.NumericUpDown()
        Me.minute_lbl = New System.Windows.Forms.Label()
        Me.minute_nud = New System.Windows.Forms.NumericUpDown()
        Me.second_lbl = New System.Windows.Forms.Label()
        Me.second_nud = New System.Windows.Forms.NumericUpDown()
        CType(Me.year_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.month_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.day_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hour_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.minute_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.second_nud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'forward_rb
        '
        Me.forward_rb.Location = New System.Drawing.Point(3, 3)
        Me.forward_rb.Name = "forward_rb"
        Me.forward_rb.Size = New System.Drawing.Size(200, 17)
        Me.forward_rb.TabIndex = 0
        Me.forward_rb.Text = "Shift forward (later)"
        Me.forward_rb.AutoSize = True
        Me.forward_rb.Checked = True
        Me.forward_rb.TabStop = True
        Me.forward_rb.UseVisualStyleBackColor = True
        '
        'back_rb
        '
        Me.back_rb.Location = New System.Drawing.Point(200, 3)
        Me.back_rb.Name = "back_rb"
        Me.back_rb.Size = New System.Drawing.Size(180, 17)
        Me.back_rb.TabIndex = 1
        Me.back_rb.Text = "Shift back (earlier)"
        Me.back_rb.AutoSize = True
        Me.back_rb.UseVisualStyleBackColor = True
        '
        'year_lbl
        '
        Me.year_lbl.Location = New System.Drawing.Point(3, 37)
        Me.year_lbl.Name = "year_lbl"
        Me.year_lbl.Size = New System.Drawing.Size(60, 13)
        Me.year_lbl.TabIndex = 2
        Me.year_lbl.Text = "Years:"
        Me.year_lbl.AutoSize = True
        '
        'year_nud
        '
        Me.year_nud.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.year_nud.Location = New System.Drawing.Point(65, 34)
        Me.year_nud.Name = "year_nud"
        Me.year_nud.Size = New System.Drawing.Size(80, 20)
        Me.year_nud.TabIndex = 3
        '
        'month_lbl
        '
        Me.month_lbl.Location = New System.Drawing.Point(163, 37)
        Me.month_lbl.Name = "month_lbl"
        Me.month_lbl.Size = New System.Drawing.Size(60, 13)
        Me.month_lbl.TabIndex = 4
        Me.month_lbl.Text = "Months:"
        Me.month_lbl.AutoSize = True
        '
        'month_nud
        '
        Me.month_nud.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.month_nud.Location = New System.Drawing.Point(225, 34)
        Me.month_nud.Name = "month_nud"
        Me.month_nud.Size = New System.Drawing.Size(80, 20)
        Me.month_nud.TabIndex = 5
        '
        'day_lbl
        '
        Me.day_lbl.Location = New System.Drawing.Point(323, 37)
        Me.day_lbl.Name = "day_lbl"
        Me.day_lbl.Size = New System.Drawing.Size(60, 13)
        Me.day_lbl.TabIndex = 6
        Me.day_lbl.Text = "Days:"
        Me.day_lbl.AutoSize = True
        '
        'day_nud
        '
        Me.day_nud.Maximum = New Decimal(New Integer() {36500, 0, 0, 0})
        Me.day_nud.Location = New System.Drawing.Point(385, 34)
        Me.day_nud.Name = "day_nud"
        Me.day_nud.Size = New System.Drawing.Size(80, 20)
        Me.day_nud.TabIndex = 7
        '
        'hour_lbl
        '
        Me.hour_lbl.Location = New System.Drawing.Point(3, 67)
        Me.hour_lbl.Name = "hour_lbl"
        Me.hour_lbl.Size = New System.Drawing.Size(60, 13)
        Me.hour_lbl.TabIndex = 8
        Me.hour_lbl.Text = "Hours:"
        Me.hour_lbl.AutoSize = True
        '
        'hour_nud
        '
        Me.hour_nud.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.hour_nud.Location = New System.Drawing.Point(65, 64)
        Me.hour_nud.Name = "hour_nud"
        Me.hour_nud.Size = New System.Drawing.Size(80, 20)
        Me.hour_nud.TabIndex = 9
        '
        'minute_lbl
        '
        Me.minute_lbl.Location = New System.Drawing.Point(163, 67)
        Me.minute_lbl.Name = "minute_lbl"
        Me.minute_lbl.Size = New System.Drawing.Size(60, 13)
        Me.minute_lbl.TabIndex = 10
        Me.minute_lbl.Text = "Minutes:"
        Me.minute_lbl.AutoSize = True
        '
        'minute_nud
        '
        Me.minute_nud.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.minute_nud.Location = New System.Drawing.Point(225, 64)
        Me.minute_nud.Name = "minute_nud"
        Me.minute_nud.Size = New System.Drawing.Size(80, 20)
        Me.minute_nud.TabIndex = 11
        '
        'second_lbl
        '
        Me.second_lbl.Location = New System.Drawing.Point(323, 67)
        Me.second_lbl.Name = "second_lbl"
        Me.second_lbl.Size = New System.Drawing.Size(60, 13)
        Me.second_lbl.TabIndex = 12
        Me.second_lbl.Text = "Seconds:"
        Me.second_lbl.AutoSize = True
        '
        'second_nud
        '
        Me.second_nud.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.second_nud.Location = New System.Drawing.Point(385, 64)
        Me.second_nud.Name = "second_nud"
        Me.second_nud.Size = New System.Drawing.Size(80, 20)
        Me.second_nud.TabIndex = 13
        '
        'wizard_shift_date
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Size = New System.Drawing.Size(470, 96)
        Me.Controls.Add(Me.forward_rb)
        Me.Controls.Add(Me.back_rb)
        Me.Controls.Add(Me.year_lbl)
        Me.Controls.Add(Me.year_nud)
        Me.Controls.Add(Me.month_lbl)
        Me.Controls.Add(Me.month_nud)
        Me.Controls.Add(Me.day_lbl)
        Me.Controls.Add(Me.day_nud)
        Me.Controls.Add(Me.hour_lbl)
        Me.Controls.Add(Me.hour_nud)
        Me.Controls.Add(Me.minute_lbl)
        Me.Controls.Add(Me.minute_nud)
        Me.Controls.Add(Me.second_lbl)
        Me.Controls.Add(Me.second_nud)
        Me.Name = "wizard_shift_date"
        CType(Me.year_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.month_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.day_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hour_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.minute_nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.second_nud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents forward_rb As System.Windows.Forms.RadioButton
    Friend WithEvents back_rb As System.Windows.Forms.RadioButton
    Friend WithEvents year_lbl As System.Windows.Forms.Label
    Friend WithEvents year_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents month_lbl As System.Windows.Forms.Label
    Friend WithEvents month_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents day_lbl As System.Windows.Forms.Label
    Friend WithEvents day_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents hour_lbl As System.Windows.Forms.Label
    Friend WithEvents hour_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents minute_lbl As System.Windows.Forms.Label
    Friend WithEvents minute_nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents second_lbl As System.Windows.Forms.Label
    Friend WithEvents second_nud As System.Windows.Forms.NumericUpDown

End Class
