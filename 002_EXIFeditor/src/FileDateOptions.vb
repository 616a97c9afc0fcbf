''' <summary>
''' Collects the options for applying file dates: where output goes (in place with an optional
''' backup, or to a chosen folder), which date to use (the current time, another choice, or a
''' metadata date tag picked in a combo), and an optional rename mask. Settings are loaded from
''' My.Settings on Load and saved on FormClosing and on OK. Control handlers only raise the DoUpdate
''' flag, and the one-second-style Timer1 tick rebuilds an HTML summary from a resource template and
''' shows it in the browser control, so several quick edits cause one redraw. PocetSouboru and
''' PocetZmen are counts printed in that summary.
''' </summary>
Public Class FileDateOptions
    Private m_pocetSouboru As Integer = 0
    Private m_pocetZmen As Integer = 0
    ''' <summary>
    ''' Temporary .htm file name, created on the first redraw and reused so each redraw overwrites
    ''' the same file.
    ''' </summary>
    Private tmpfile As String = ""
    ''' <summary>
    ''' Dirty flag: set by every option change, cleared by UpdateOverview after it renders.
    ''' </summary>
    Private DoUpdate As Boolean = False
    Private RenamePattern As RenamePatternClass

    Property PocetSouboru() As Integer
        Get
            Return m_pocetSouboru
        End Get
        Set(ByVal value As Integer)
            m_pocetSouboru = value
        End Set
    End Property

    Property PocetZmen() As Integer
        Get
            Return m_pocetZmen
        End Get
        Set(ByVal value As Integer)
            m_pocetZmen = value
        End Set
    End Property

    Private Sub FileDateOptions_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveOptions()
    End Sub

    Private Sub FileDateOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RenamePattern = New RenamePatternClass(MDXML)
        'naplnim combobox moznosti
        Dim srv As New ArrayList
        ' One combo item per date tag row, labelled by tag class and tag name; LoadOptions and
        ' SaveOptions match items by their Hodnota value.
        srv = EXIFeditor.Metadata.GetDatumoveTagy(MDXML.GetMetadataDatatable)
        For Each hod As MDXMLclass.metadataRow In srv
            typ_datumu.Items.Add(New ComboboxItem_ex(hod.TagClass & "." & hod.TagName, hod.TagName))
        Next

        'nastavim defaultni hodnotu
        TextBox1.Text = Environment.CurrentDirectory

        'nastavim combo na 1. hodnotu
        typ_datumu.SelectedIndex = 0

        'nactu hodnoty -moje nastaveni
        LoadOptions()

        'spustim casovac
        Timer1.Enabled = True

        ' Forces an immediate render after LoadOptions, instead of waiting for the first timer
        ' tick.
        DoUpdate = True
        UpdateOverview()
        ' The TIFF options panel is shown only when the photo list holds a TIFF file.
        exp_tiff_options.Visible = isThereTIFF(SeznamFotek)

    End Sub

    Private Sub GlassButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton3.Click
        '----------------------
        'vyber cilove slozky
        '----------------------
        Dim fbd As New FolderBrowserDialog
        With fbd
            ' Only an existing folder is preselected, so the dialog never opens on a missing path.
            If IO.Directory.Exists(TextBox1.Text) Then
                .SelectedPath = TextBox1.Text
            End If
            ' Show the FolderBrowserDialog.
            Dim result As DialogResult = .ShowDialog

            If result = Windows.Forms.DialogResult.OK Then
                TextBox1.Text = .SelectedPath

            End If
        End With
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged, RadioButton4.CheckedChanged

        ' The browse button serves only the folder mode (RadioButton5), and the backup checkbox
        ' only the RadioButton4 mode.
        GlassButton3.Enabled = RadioButton5.Checked
        CheckBox1.Enabled = RadioButton4.Checked
        DoUpdate = True
    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton1.CheckedChanged
        DoUpdate = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The caption of the current-time option is rewritten on each tick, so it shows the live
        ' date and time through the message 107 format.
        RadioButton1.Text = String.Format(MDXML.Get_MessagesByID(107, ""), Now.ToShortDateString & " " & Now.ToLongTimeString)
        If DoUpdate Then UpdateOverview()
    End Sub

    Private Sub SaveOptions()
        ' Any settings error is swallowed, so closing the form always goes ahead.
        Try
            With My.Settings
                .FDO_output_path = TextBox1.Text
                .FDO_output_mode = GetCheckedRB(exp_output_fld)
                .FDO_date_mode = GetCheckedRB(exp_date)
                ' If the combo has no selection the cast throws, and the Catch then skips .Save,
                ' so none of these values are stored.
                .FDO_date_option_tag = DirectCast(typ_datumu.SelectedItem, ComboboxItem_ex).Hodnota
                .FDO_rename_active = CheckBox2.Checked
                .FDO_rename_mask = TextBox2.Text


                .Save()
            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadOptions()
        Try
            With My.Settings
                ' Replaces the current-directory default set in Load; if settings fail, that
                ' default stays.
                TextBox1.Text = .FDO_output_path
                SetCheckedRB(exp_output_fld, .FDO_output_mode)
                SetCheckedRB(exp_date, .FDO_date_mode)
                ' The combo is filled by Items.Add, so the item is found by its value.
                For Each hod As ComboboxItem_ex In typ_datumu.Items
                    ' When no item matches the saved tag, the selection stays at index 0 as set in
                    ' Load.
                    If hod.Hodnota = .FDO_date_option_tag Then typ_datumu.SelectedItem = hod
                Next
                CheckBox2.Checked = .FDO_rename_active
                TextBox2.Text = .FDO_rename_mask
            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UpdateOverview()
        If Not DoUpdate Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim p As DateTime = Now

        Dim overview_template As String = My.Resources.overview_template

        ' Created once per form instance.
        If tmpfile = "" Then
            tmpfile = GetTempFilename(".htm")
        End If


        ' Section headings are filled outside the Try, so they are replaced even if the rest
        ' fails.
        overview_template = overview_template.Replace("%nadpis%", MDXML.Get_MessagesByID(110, ""))
        overview_template = overview_template.Replace("%count%", MDXML.Get_MessagesByID(112, ""))
        overview_template = overview_template.Replace("%outputoptions%", MDXML.Get_MessagesByID(113, ""))
        overview_template = overview_template.Replace("%dateoptions%", MDXML.Get_MessagesByID(114, ""))
        overview_template = overview_template.Replace("%renameoptions%", MDXML.Get_MessagesByID(115, ""))

        Try
            ' Any failure in this block, such as a message whose format does not fit its argument,
            ' blanks the whole page instead of showing a partial summary.
            overview_template = overview_template.Replace("%files%", String.Format(MDXML.Get_MessagesByID(108, ""), m_pocetSouboru))
            overview_template = overview_template.Replace("%queue%", String.Format(MDXML.Get_MessagesByID(109, ""), m_pocetZmen))
            'vypis out moznosti
            If RadioButton4.Checked Then
                overview_template = overview_template.Replace("%output%", MDXML.Get_MessagesByID(97, ""))
                ' When checked, the summary shows backup message 99; otherwise it shows message
                ' 111.
                If (CheckBox1.Checked And RadioButton4.Checked) Then
                    overview_template = overview_template.Replace("%backup%", MDXML.Get_MessagesByID(99, ""))
                Else
                    overview_template = overview_template.Replace("%backup%", MDXML.Get_MessagesByID(111, ""))
                End If
            Else
                overview_template = overview_template.Replace("%output%", MDXML.Get_MessagesByID(98, "") & " " & TextBox1.Text)
                ' Folder mode has no backup, so the placeholder is removed.
                overview_template = overview_template.Replace("%backup%", "")
            End If

            'datumove moznosti
            If RadioButton2.Checked Then
                overview_template = overview_template.Replace("%date%", MDXML.Get_MessagesByID(100, ""))
            End If

            If RadioButton1.Checked Then
                overview_template = overview_template.Replace("%date%", MDXML.Get_MessagesByID(101, ""))
            End If

            If RadioButton3.Checked Then
                overview_template = overview_template.Replace("%date%", String.Format(MDXML.Get_MessagesByID(102, ""), typ_datumu.Text))
            End If

            'prejmenovani
            If CheckBox2.Checked Then
                overview_template = overview_template.Replace("%rename%", String.Format(MDXML.Get_MessagesByID(141, ""), TextBox2.Text))
            Else
                overview_template = overview_template.Replace("%rename%", MDXML.Get_MessagesByID(142, ""))
            End If


            ' %CURDIR% becomes the directory of the running executable, taken from the first
            ' command-line argument.
            overview_template = overview_template.Replace("%CURDIR%", System.IO.Path.GetDirectoryName(Environment.GetCommandLineArgs(0)))
        Catch ex As Exception
            overview_template = ""
        End Try

        ' False overwrites the file rather than appending; Navigate then loads it and Refresh
        ' reloads it when the address is unchanged.
        My.Computer.FileSystem.WriteAllText(tmpfile, overview_template.ToString, False)
        wb.Navigate(tmpfile)
        wb.Refresh()
        ' Cleared only after rendering, so later ticks do nothing until a control changes.
        DoUpdate = False
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Saves before closing; FormClosing saves once more.
        SaveOptions()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Cancel still passes through FormClosing, which also saves the current options.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        DoUpdate = True
    End Sub

    Private Sub typ_datumu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles typ_datumu.SelectedIndexChanged
        DoUpdate = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        DoUpdate = True
    End Sub

    Private Sub CheckBox2_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' The mask box and its editor link are shown only while renaming is on.
        TextBox2.Visible = CheckBox2.Checked
        LinkLabel1.Visible = CheckBox2.Checked
        DoUpdate = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frl As New FileRenameForm
        frl.Maska = TextBox2.Text
        ' Cancel keeps the old mask; otherwise the edited mask is copied back, and that triggers
        ' TextBox2_TextChanged and a redraw.
        If frl.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Return
        TextBox2.Text = frl.Maska
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        DoUpdate = True
    End Sub
End Class
