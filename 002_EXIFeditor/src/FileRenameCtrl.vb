''' <summary>
''' Lets the user build a rename mask in TextBox2 and shows the resulting filename live in TextBox3.
''' On load, a RenamePatternClass built from funkce.MDXML supplies the filename and tag variables
''' for the two combo boxes, and the buttons insert the chosen variable at the caret.
''' </summary>
Public Class FileRenameCtrl
	Dim RenamePattern As RenamePatternClass = Nothing

	Private Sub FileRenameCtrl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		Try
			RenamePattern = New RenamePatternClass(funkce.MDXML)

			AddHandler TextBox2.TextChanged, AddressOf ZmenaNahledu
			Me.FlatComboBox2.Items.AddRange(RenamePattern.GetFilenameVariables)
			' This throws if the list is empty, and the empty Catch then silently skips the
			' remaining setup.
			FlatComboBox2.SelectedIndex = 0
			Me.FlatComboBox1.Items.AddRange(RenamePattern.GetTagVariables)
			FlatComboBox1.SelectedIndex = 0
			TextBox2.SelectionStart = TextBox2.Text.Length

			ZmenaNahledu()
		Catch ex As Exception

		End Try
	End Sub

	Private Sub GlassButton2_Click(sender As System.Object, e As System.EventArgs) Handles GlassButton2.Click
		Dim pozice As Integer = Me.TextBox2.SelectionStart

		TextBox2.Text = TextBox2.Text.Insert(pozice, Me.FlatComboBox2.Text)

	End Sub

	Private Sub GlassButton1_Click(sender As System.Object, e As System.EventArgs) Handles GlassButton1.Click
		Dim pozice As Integer = Me.TextBox2.SelectionStart

		TextBox2.Text = TextBox2.Text.Insert(pozice, Me.FlatComboBox1.Text)
	End Sub
	Private Sub ZmenaNahledu()
		Me.TextBox3.Text = RenamePattern.GetRenamedFilename(Me.TextBox2.Text, "")

	End Sub
End Class
