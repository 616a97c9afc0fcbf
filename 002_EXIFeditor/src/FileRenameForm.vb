''' <summary>
''' Dialog for editing a rename mask, with a live preview and a list of recently used masks. The
''' caller sets Maska before showing it (default "{filename}") and reads it back afterwards, because
''' every text change re-renders the preview and copies the text into m_maska. Recent masks live in
''' one tab-separated settings string. Load turns each non-blank entry into a menu item, and OK
''' appends the current mask if it is new, saves the settings and closes with DialogResult.OK.
''' </summary>
Public Class FileRenameForm
	''' <summary>
	''' Maxímální délka nového názvu souboru
	''' </summary>
	Private Const mask_max_length As Integer = 40

	Dim m_maska As String = "{filename}"

	Dim RenamePattern As RenamePatternClass = Nothing

	Public Property Maska As String
		Get
			Return m_maska
		End Get
		Set(value As String)
			m_maska = value
		End Set
	End Property

	Private Sub FileRenameForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		Dim polozka_text As String = ""
		Dim polozka_counter As Integer = 0

		Try
			RenamePattern = New RenamePatternClass(funkce.MDXML)

			' The handler is attached before the text is set, so assigning m_maska below already
			' fires the preview.
			AddHandler TextBox2.TextChanged, AddressOf ZmenaNahledu
			Me.FlatComboBox2.Items.AddRange(RenamePattern.GetFilenameVariables)
			FlatComboBox2.SelectedIndex = 0
			Me.FlatComboBox1.Items.AddRange(RenamePattern.GetTagVariables)
			FlatComboBox1.SelectedIndex = 0

			TextBox2.Text = m_maska

			TextBox2.SelectionStart = TextBox2.Text.Length

			ZmenaNahledu()


			history_btn.DropDownItems.Clear()
			Dim history As String() = My.Settings.FileRenameRecentMask.Split(Chr(9))
			Dim polozka As ToolStripMenuItem = Nothing

			If history.Count > 0 Then
				For Each radka As String In history
					If radka.Trim <> "" Then

						If radka.Length > mask_max_length Then
							' A 50-character mask is shown as its first 37 characters plus "...",
							' 40 in all. The full mask stays in ToolTipText, which
							' VyberPolozkyRecent reads back.
							polozka_text = radka.Substring(0, mask_max_length - 3) & "..."
						Else
							polozka_text = radka
						End If


						polozka = New ToolStripMenuItem(polozka_text)
						polozka.ToolTipText = radka

						history_btn.DropDownItems.Add(polozka)

						AddHandler polozka.Click, AddressOf VyberPolozkyRecent

						polozka = Nothing
						polozka_counter += 1
					End If
				Next
			End If
			' The button is disabled when the setting held only blank entries.
			history_btn.Enabled = polozka_counter > 0
		Catch ex As Exception

		End Try
	End Sub

	Private Sub VyberPolozkyRecent(ByVal sender As Object, ByVal e As EventArgs)
		Dim MI As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

		' This fires TextChanged, so the preview and m_maska follow the chosen mask.
		TextBox2.Text = MI.ToolTipText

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
		m_maska = Me.TextBox2.Text
	End Sub

	Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
		' The stored entries are compared one by one, so a mask equal to a stored entry is not
		' appended again.
		If Array.IndexOf(My.Settings.FileRenameRecentMask.Split(Chr(9)), m_maska) < 0 Then
			' With an empty setting this leaves a leading tab, and the load loop skips the blank
			' entry it creates.
			My.Settings.FileRenameRecentMask &= Chr(9) & m_maska
		End If
		My.Settings.Save()

		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub
End Class
