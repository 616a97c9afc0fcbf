''' <summary>
''' A wizard form that batch-edits photo metadata. The user picks one of two actions (set a fixed
''' group of tags, or shift the image date), chooses files, reviews a summary, and then sees the
''' changes written to each file with its outcome in a grid. Each page's ShowFromNext or
''' ShowFromBack event moves stepIndex, and UpdateTitle uses that number to set the header and build
''' the content for the page. Page 4 builds editors for the chosen Rezim, page 5 fills SeznamZmen in
''' BuildSummary, and page 6 runs Action, which applies SeznamZmen to every path in vybrane_soubory.
''' MDXML is created in Load and is needed by nearly every other member, so Load must run first.
''' </summary>
Public Class MEwizard
    Const TitulekOkna As String = "MetaEditor wizard"
    ''' <summary>
    ''' Message IDs for the header of each step, indexed by stepIndex - 1. Each message must hold
    ''' "title|description", because UpdateTitle splits on '|' and reads parts 0 and 1. The six
    ''' entries match the six pages wired in Load.
    ''' </summary>
    Private StepsMsgs() As Int32 = {154, 155, 156, 160, 161, 168}
    Dim MDXML As MDXMLclass = Nothing
    ''' <summary>
    ''' One-based number of the page being shown. Only the two navigation handlers change it.
    ''' </summary>
    Dim stepIndex As Int32 = 1
    ''' <summary>
    ''' Stays Nevybrano until one of the action buttons is clicked, and page 2 keeps Next disabled
    ''' while it does.
    ''' </summary>
    Private Rezim As MujRezim = MujRezim.Nevybrano
    ''' <summary>
    ''' Full paths of the chosen files, with no duplicates because PridejFotku checks Contains
    ''' first. The list is kept in step with the small_picture_item controls in seznam_fotek, and
    ''' removal takes both out together.
    ''' </summary>
    Private vybrane_soubory As New ArrayList
    ''' <summary>
    ''' Tag IDs offered in text-edit mode. Each one becomes a date editor or a text editor,
    ''' depending on MDXML.isTagDate.
    ''' </summary>
    Private SeznamTaguProEdit() As Int32 = {183, 170, 171, 169, 184, 203}
    ''' <summary>
    ''' Editors built on page 4 in EditText mode, in SeznamTaguProEdit order. BuildSummary reads
    ''' their Selected and Value.
    ''' </summary>
    Private EditText_controls As New ArrayList
    ''' <summary>
    ''' Created the first time page 4 is shown in Datum mode, and Nothing until then. BuildSummary
    ''' reads its shift from here.
    ''' </summary>
    Private Datum_control As wizard_shift_date = Nothing
    ''' <summary>
    ''' The change descriptions that Action applies to every file. BuildSummary clears and refills
    ''' it each time page 5 is shown.
    ''' </summary>
    Private SeznamZmen As New ArrayList

    Private Enum MujRezim
        Nevybrano = 0
        EditText = 1
        Datum = 2
    End Enum


    ''' <summary>
    ''' přidá fotku do wizardu
    ''' </summary>
    ''' <param name="fn">plný název</param>
    ''' <remarks></remarks>
    Public Sub PridejFotku(ByVal fn As String)
        ' A path already in the list is skipped silently. The checkbox handler keeps the "remove
        ' selected" link in sync. DoEvents lets the list repaint between files when many are added
        ' in one go.
        Dim f As small_picture_item = Nothing
        If vybrane_soubory.Contains(fn) = False Then
            Cursor.Current = Cursors.WaitCursor
            f = New small_picture_item(fn)
            AddHandler f.CheckBox1.CheckedChanged, AddressOf PovolitOdebrani
            vybrane_soubory.Add(fn)
            seznam_fotek.Controls.Add(f)
            My.Application.DoEvents()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' MDXML must exist and have its data loaded before any text lookup below, including the
        ' one inside UpdateTitle.
        MDXML = New MDXMLclass
        MDXML.LoadData()

        'loading circle
        With LoadingCircle1
            .StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.MacOSX
            .RotationSpeed = 10
            .NumberSpoke = 12
        End With

        UpdateTitle()
        InfoPage1.PageTitle = MDXML.Get_MessagesByID(157)
        InfoPage1.PageText = MDXML.Get_MessagesByID(158)
        Label3.Text = MDXML.Get_MessagesByID(162)
        Label4.Text = MDXML.Get_MessagesByID(163)

        ' Every page gets both navigation handlers, so stepIndex follows the page shown in either
        ' direction. Pages 2 and 3 also have handlers of their own bound through Handles, and
        ' those run as well.
        AddHandler WizardPage1.ShowFromNext, AddressOf PosunVpred
        AddHandler WizardPage2.ShowFromNext, AddressOf PosunVpred
        AddHandler WizardPage3.ShowFromNext, AddressOf PosunVpred
        AddHandler WizardPage4.ShowFromNext, AddressOf PosunVpred
        AddHandler WizardPage5.ShowFromNext, AddressOf PosunVpred
        AddHandler WizardPage6.ShowFromNext, AddressOf PosunVpred

        AddHandler WizardPage1.ShowFromBack, AddressOf PosunVzad
        AddHandler WizardPage2.ShowFromBack, AddressOf PosunVzad
        AddHandler WizardPage3.ShowFromBack, AddressOf PosunVzad
        AddHandler WizardPage4.ShowFromBack, AddressOf PosunVzad
        AddHandler WizardPage5.ShowFromBack, AddressOf PosunVzad
        AddHandler WizardPage6.ShowFromBack, AddressOf PosunVzad
    End Sub

    Private Sub PosunVpred(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs when a page is shown after Next, so the count rises by one and matches the new
        ' page's position before the title and content are refreshed.
        stepIndex += 1
        UpdateTitle()
    End Sub

    Private Sub PosunVzad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        stepIndex -= 1
        UpdateTitle()
    End Sub
    Private Sub UpdateTitle()
        'UPDATE MAIN TITLE WITH CURRENT STEP NUMBER
        Dim tmp As Control = Nothing
        ' Message 153 is a format taking the current step and the page count. With six pages on
        ' step 3 it gets the values 3 and 6.
        Text = String.Format(MDXML.Get_MessagesByID(153), stepIndex, Wizard1.Pages.Count)
        Header1.Title = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1)).Split("|"c)(0)
        Header1.Description = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1)).Split("|"c)(1)

        'page content
        Select Case stepIndex
            Case 4 'výběr akce
                Select Case Rezim
                    Case MujRezim.EditText 'change text
                        FlowLayoutPanel1.Visible = True
                        FlowLayoutPanel2.Visible = False
                        ' Editors are built only while the panel is empty, so going back and
                        ' returning to page 4 keeps the values already entered. Switching the mode
                        ' only swaps which panel is visible.
                        If FlowLayoutPanel1.Controls.Count = 0 Then
                            FlowLayoutPanel1.Controls.Clear()
                            EditText_controls.Clear()
                            For Each tg As Integer In SeznamTaguProEdit
                                If MDXML.isTagDate(tg) Then
                                    tmp = New wizard_edit_datebox(tg, MDXML)
                                Else
                                    tmp = New wizard_edit_textbox(tg, MDXML)
                                End If
                                FlowLayoutPanel1.Controls.Add(tmp)
                                EditText_controls.Add(tmp)
                            Next
                        End If
                    Case MujRezim.Datum 'shift date
                        FlowLayoutPanel1.Visible = False
                        FlowLayoutPanel2.Visible = True
                        ' Same once-only rule as the text panel. Datum_control is assigned only
                        ' when the control is first created.
                        If FlowLayoutPanel2.Controls.Count = 0 Then
                            tmp = New wizard_shift_date
                            FlowLayoutPanel2.Controls.Add(tmp)
                            Datum_control = tmp
                        End If
                End Select
            Case 5
                ' The summary is rebuilt every time page 5 is entered, so edits made after going
                ' back show up in it.
                BuildSummary()
            Case 6
                ' Back and Cancel are turned off before the writing starts. Action runs to
                ' completion inside this call.
                Wizard1.BackEnabled = False
                Wizard1.CancelEnabled = False
                Action()
        End Select
    End Sub

    Private Sub GlassButton1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles change_text_btn.MouseEnter, shift_date_btn.MouseEnter
        ' Shows the hovered button's help text. The message ID comes from the button's Tag, which
        ' must convert with CInt.
        ZobrazNapoveduKTlacitku(CType(sender, Glass.GlassButton))
    End Sub


    Private Sub GlassButton1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles change_text_btn.MouseLeave, shift_date_btn.MouseLeave
        descr.Text = ""
    End Sub

    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles change_text_btn.Click, shift_date_btn.Click
        SelectedButton(sender)
    End Sub

    ''' <summary>
    ''' Walks every GlassButton on the current page, paints the clicked one orange and the rest
    ''' white, and sets Rezim from the clicked control's lower-cased, trimmed name. A name outside
    ''' the two cases leaves Rezim unchanged. Next is enabled afterwards because a choice now
    ''' exists.
    ''' </summary>
    Private Sub SelectedButton(ByVal btn As Glass.GlassButton)
        'resetovat všechna tlačítka kromě toho vybraného
        Dim ctrl As Control
        Dim b As Glass.GlassButton = Nothing
        For Each ctrl In Wizard1.Page.Controls
            If TypeOf ctrl Is Glass.GlassButton Then
                b = CType(ctrl, Glass.GlassButton)
                With b
                    If b.Name = btn.Name Then
                        .BackColor = Color.DarkOrange
                        .ShineColor = Color.Orange
                        .OuterBorderColor = Color.OrangeRed
                        'nastavit vybranou akci
                        Select Case b.Name.ToLower.Trim
                            Case "change_text_btn" 'change text button
                                Rezim = MujRezim.EditText
                            Case "shift_date_btn" 'shift date button
                                Rezim = MujRezim.Datum
                        End Select
                    Else
                        .BackColor = Color.White
                        .ShineColor = Color.White
                        .OuterBorderColor = Color.Silver
                    End If
                End With
            End If
        Next
        Wizard1.NextEnabled = True
    End Sub

    Private Sub ZobrazNapoveduKTlacitku(ByVal btn As Glass.GlassButton)
        'zobrazit napovedu k tlacitku
        descr.Text = MDXML.Get_MessagesByID(CInt(btn.Tag))
    End Sub

    Private Sub WizardPage2_ShowFromNext(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardPage2.ShowFromNext
        ' Runs alongside PosunVpred when page 2 is shown. Next is blocked until an action button
        ' has set Rezim.
        Wizard1.NextEnabled = Not Rezim.Equals(MujRezim.Nevybrano)
    End Sub


    Private Sub WizardPage3_ShowFromNext(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardPage3.ShowFromNext
        ' Page 3 needs at least one file before the user can continue.
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ofd As New OpenFileDialog
        With ofd
            .Multiselect = True
            ' The file-type filter string comes from message 2. Cancelling the dialog leaves the
            ' list untouched.
            .Filter = MDXML.Get_MessagesByID(2)
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        End With

        Cursor.Current = Cursors.WaitCursor
        With LoadingCircle1
            .Visible = True
            .Active = True
        End With

        ' The spinner and wait cursor stay on while each file is added, and PridejFotku pumps
        ' events so the list can repaint in between.
        For Each file As String In ofd.FileNames
            PridejFotku(file)
        Next
        With LoadingCircle1
            .Visible = False
            .Active = False
        End With


        ' Next is recomputed here because the file page can be entered with an empty list.
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Wired to every thumbnail's CheckedChanged. "Remove selected" is enabled only while at least
    ''' one box is checked.
    ''' </summary>
    Private Sub PovolitOdebrani()
        Dim pocet As Int32
        pocet = PocetZaskrtnutych()
        LinkLabel2.Enabled = Not pocet.Equals(0)
    End Sub

    ''' <summary>
    ''' Counts the checked thumbnails. If the cast in For Each throws on a control of another type,
    ''' the catch returns the count reached so far.
    ''' </summary>
    Private Function PocetZaskrtnutych() As Int32
        Dim pocet As Int32 = 0
        Try
            For Each f As small_picture_item In seznam_fotek.Controls
                If f.CheckBox1.Checked Then
                    pocet += 1
                End If
            Next
        Catch ex As Exception
            'nic
        End Try
        Return pocet
    End Function

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        'smazat vybrané fotky
        Dim arl As ArrayList = New ArrayList
        ' Message 159 receives the number of checked items. Any answer other than Yes leaves the
        ' list as it is.
        If MsgBox(String.Format(MDXML.Get_MessagesByID(159), PocetZaskrtnutych), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' The items are gathered into arl first and removed later, because taking controls out of
        ' seznam_fotek while enumerating it would break the loop.
        For Each f As small_picture_item In seznam_fotek.Controls
            If f.CheckBox1.Checked Then arl.Add(f)
        Next

        OdstranitFotkyZeSeznamu(arl)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        'smazat všechny fotky
        Dim arl As ArrayList = New ArrayList
        ' Message 171 asks for confirmation before every thumbnail goes into the removal list.
        If MsgBox(MDXML.Get_MessagesByID(171), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        For Each f As small_picture_item In seznam_fotek.Controls
            arl.Add(f)
        Next

        OdstranitFotkyZeSeznamu(arl)
    End Sub


    Private Sub OdstranitFotkyZeSeznamu(ByVal Seznam As ArrayList)
        'smazat vybrané fotky
        For Each f As small_picture_item In Seznam
            seznam_fotek.Controls.Remove(f)
            vybrane_soubory.Remove(f.Filename)
        Next
        ' After removal, Next and the removal link are re-evaluated, so an emptied list blocks
        ' progress.
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
        PovolitOdebrani()
    End Sub

    ''' <summary>
    ''' Rebuilds the two summary nodes, which must exist in tree_summary under the keys "files_node"
    ''' and "action_node", and refills SeznamZmen. In EditText mode only selected editors give a
    ''' node and a change, so selecting none leaves SeznamZmen empty.
    ''' </summary>
    Private Sub BuildSummary()

        Dim tmp As Control
        Dim nducek As TreeNode = Nothing
        Dim datumControl As wizard_edit_datebox = Nothing
        Dim textControl As wizard_edit_textbox = Nothing
        Dim velkyRetez As String = ""
        Dim row As MDXMLclass.metadataRow = Nothing

        'update informací
        nducek = tree_summary.Nodes("files_node")
        ' Message 136 receives the file count. With three files, 3 is inserted, and each path
        ' becomes a collapsed child node.
        nducek.Text = String.Format(MDXML.Get_MessagesByID(136), vybrane_soubory.Count)
        'od kud
        nducek.Nodes.Clear()
        For Each item As String In vybrane_soubory
            nducek.Nodes.Add(item)
        Next
        nducek.Collapse()
        'akce
        nducek = tree_summary.Nodes("action_node")
        nducek.Nodes.Clear()
        ' Cleared here so that revisiting page 5 does not add the same changes twice.
        SeznamZmen.Clear()

        'info o akci
        Select Case Rezim
            Case MujRezim.EditText
                nducek.Text = String.Format(MDXML.Get_MessagesByID(164), MDXML.Get_MessagesByID(162))
                For Each tmp In EditText_controls
                    If TypeOf tmp Is wizard_edit_datebox Then
                        datumControl = CType(tmp, wizard_edit_datebox)
                        If datumControl.Selected Then 'add nodus
                            nducek.Nodes.Add(datumControl.CheckBox1.Text, String.Format("{0} = '{1}'", datumControl.CheckBox1.Text, datumControl.Value), 1, 1)
                            ' The GetPopisZmen overload is picked from the type of the editor's
                            ' Value. A lookup failure inside it adds Nothing to the list.
                            SeznamZmen.Add(GetPopisZmen(datumControl.TagID, datumControl.Value))
                        End If
                    Else
                        textControl = CType(tmp, wizard_edit_textbox)
                        If textControl.Selected Then 'add nodus
                            nducek.Nodes.Add(textControl.CheckBox1.Text, String.Format("{0} = '{1}'", textControl.CheckBox1.Text, textControl.Value), 1, 1)
                            SeznamZmen.Add(GetPopisZmen(textControl.TagID, textControl.Value))
                        End If
                    End If
                Next
            Case MujRezim.Datum
                nducek.Text = String.Format(MDXML.Get_MessagesByID(164), MDXML.Get_MessagesByID(163))
                ' Date shifting acts on the first metadata row named "Image.DateTime", and only
                ' that row's ID is used below.
                row = MDXML.Get_Metadata_DataByTagName("Image.DateTime")(0)
                Dim posun As New funkce.PosunCasu_Structure
                posun = Datum_control.Value
                ' The direction chooses message 166 or 167 as the first argument of message 165.
                ' The six shift parts fill the remaining slots, in order from year down to second.
                If posun.MoveForward Then
                    velkyRetez = String.Format(MDXML.Get_MessagesByID(165), MDXML.Get_MessagesByID(166), posun.Year, posun.Month, posun.Day, posun.Hour, posun.Minute, posun.Second)
                Else
                    velkyRetez = String.Format(MDXML.Get_MessagesByID(165), MDXML.Get_MessagesByID(167), posun.Year, posun.Month, posun.Day, posun.Hour, posun.Minute, posun.Second)
                End If
                ' Value is a shift structure here, so the pattern-building overload is used.
                SeznamZmen.Add(GetPopisZmen(row.ID, Datum_control.Value))
                nducek.Nodes.Add(Datum_control.Name, velkyRetez, 1, 1)
        End Select
        nducek.Expand()
    End Sub

    ''' <summary>
    ''' Fills a results table bound to dgv with one row per file, first marked with the pause icon.
    ''' It then processes the rows in order: it marks the current one as working, reads the file's
    ''' metadata, adds each planned change's current value, writes the file, and records OK or the
    ''' error text with a matching icon.
    ''' </summary>
    Private Sub Action()
        Dim ds As results.resultsDataTable = Nothing
        Dim newRow As results.resultsRow = Nothing
        Dim hlaska As String = ""
        Dim VyskladaneZmeny As EXIFeditor.PopisZmen = Nothing

        Dim aaaa As New ArrayList
        Dim vysledek As New ArrayList
        Dim ms As New IO.MemoryStream
        Dim ms2 As New IO.MemoryStream
        Dim ms3 As New IO.MemoryStream
        Dim ms_error As New IO.MemoryStream

        Dim seznamRadku As New Hashtable
        Dim md As EXIFeditor.Metadata = Nothing
        Dim row As EXIFeditor.Metadata.MD_row = Nothing
        '1] vytvořit sloupce
        '2] vytvoreni radku
        '3] vložit hodnoty
        Try
            Cursor.Current = Cursors.WaitCursor
            With LoadingCircle1
                .Visible = True
                .Active = True
            End With
            'precist data
            ds = New results.resultsDataTable
            ' The grid columns come from the bound table, so the table must be bound before the
            ' columns are hidden and sized by name.
            dgv.DataSource = ds
            dgv.Columns("ID").Visible = False
            dgv.Columns("filename_fullpath").Visible = False

            'visible, header text, sirka
            dgv.Columns("icon").HeaderText = ""
            dgv.Columns("icon").Width = 25
            dgv.Columns("filename").Width = 150
            dgv.Columns("status").Width = 100
            dgv.Columns("result").Width = 250

            ' Each icon is encoded to PNG once, and the same byte buffer is assigned to every row
            ' that needs it.
            My.Resources._24_control_pause.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            My.Resources._24_arrow_next.Save(ms2, System.Drawing.Imaging.ImageFormat.Png)
            My.Resources._24_em_check.Save(ms3, System.Drawing.Imaging.ImageFormat.Png)
            My.Resources._24_message_warn.Save(ms_error, System.Drawing.Imaging.ImageFormat.Png)

            'přidat řádky k mání
            For Each file As String In vybrane_soubory
                newRow = ds.NewRow
                With newRow
                    .filename = IO.Path.GetFileName(file)
                    .result = ""
                    .status = ""
                    .icon = ms.GetBuffer
                    .filename_fullpath = file
                End With
                ds.Rows.Add(newRow)
            Next

            'editovat jednotlive radky
            For Each newRow In ds.Rows
                With newRow
                    'VÝPOČET A ZÁPIS ZMĚN DO SOUBORU
                    .result = ""
                    .status = MDXML.Get_MessagesByID(169)
                    .icon = ms2.GetBuffer
                    ' DoEvents and Refresh make the "working" status visible before the file
                    ' operation blocks the thread.
                    My.Application.DoEvents()
                    dgv.Refresh()
                    Try
                        md = New EXIFeditor.Metadata(.filename_fullpath, MDXML.GetMetadataDatatable)
                        md.ReadAllMetadata()
                        ' Current values keyed by tag name, and looked up below through BezClass
                        ' on each change's class-qualified Nazev.
                        seznamRadku = md.y
                        aaaa.Clear()

                        'nastavit hodnotu zmen
                        For Each s As EXIFeditor.PopisZmen In SeznamZmen
                            ' Every planned change is copied with this file's current value added,
                            ' so each file gets its own list with the same new values or pattern.
                            row = seznamRadku(EXIFeditor.Metadata.BezClass(s.Nazev))
                            VyskladaneZmeny = New EXIFeditor.PopisZmen(s.Tag, s.Nazev, s.Type, row.Value, s.NovaHodnota, s.AdvancedFeature)
                            aaaa.Add(VyskladaneZmeny)
                        Next

                        'zapsat do souboru
                        vysledek = md.ZapsatBezRekomprese(aaaa, True, "", "", System.Windows.Media.Imaging.TiffCompressOption.None)
                        ' An empty log message means success. Any other text is shown inside
                        ' "error: (...)".
                        hlaska = funkce.LogComplete(vysledek)
                        If hlaska = "" Then
                            'ok
                            .result = "OK"
                            .status = "finished"
                            .icon = ms3.GetBuffer
                        Else
                            'error
                            .result = String.Format("error: ({0})", hlaska)
                            .status = "finished"
                            .icon = ms_error.GetBuffer
                        End If
                    Catch ex As Exception
                        .result = String.Format("error: ({0})", ex.Message)
                        .status = "finished"
                        .icon = ms_error.GetBuffer
                    End Try
                    dgv.Refresh()
                End With
            Next
        Catch ex As Exception
            'nic
        End Try
        With LoadingCircle1
            .Visible = False
            .Active = False
        End With
        ' Message 170 goes into the help label once the loop ends, whether or not any file failed.
        descr.Text = MDXML.Get_MessagesByID(170)
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Builds a date change for the tag's first metadata row, named "TagClass.TagName". The old
    ''' value stays Nothing until Action fills it for each file. If the ID has no row, the indexing
    ''' throws, the catch absorbs it, and Nothing is returned.
    ''' </summary>
    Private Function GetPopisZmen(ByVal TagID As Integer, ByVal DateValue As DateTime) As EXIFeditor.PopisZmen
        Dim firstRow As MDXMLclass.metadataRow = Nothing
        Dim subD As EXIFeditor.PopisZmen = Nothing
        Try
            firstRow = MDXML.Get_Metadata_DataByID(TagID)(0)
            With firstRow
                'class.name
                subD = New EXIFeditor.PopisZmen(.Tag, String.Format("{0}.{1}", .TagClass, .TagName), EXIFeditor.Metadata.T_Date, Nothing, DateValue, "")
            End With
        Catch ex As Exception
            'nic
        End Try
        Return subD
    End Function

    ''' <summary>
    ''' Same as the date overload, but with the string type and the given text as the new value.
    ''' </summary>
    Private Function GetPopisZmen(ByVal TagID As Integer, ByVal StringValue As String) As EXIFeditor.PopisZmen
        Dim firstRow As MDXMLclass.metadataRow = Nothing
        Dim subD As EXIFeditor.PopisZmen = Nothing
        Try
            firstRow = MDXML.Get_Metadata_DataByID(TagID)(0)
            With firstRow
                'class.name
                subD = New EXIFeditor.PopisZmen(.Tag, String.Format("{0}.{1}", .TagClass, .TagName), EXIFeditor.Metadata.T_String, Nothing, StringValue, "")
            End With
        Catch ex As Exception
            'nic
        End Try
        Return subD
    End Function

    ''' <summary>
    ''' Builds a date change with no fixed new value. The shift goes in as a pattern passed in the
    ''' last argument, so each file's date is adjusted from its own current value rather than
    ''' overwritten.
    ''' </summary>
    Private Function GetPopisZmen(ByVal TagID As Integer, ByVal PosunCasu As funkce.PosunCasu_Structure) As EXIFeditor.PopisZmen
        Dim firstRow As MDXMLclass.metadataRow = Nothing
        Dim subD As EXIFeditor.PopisZmen = Nothing
        Dim pattern As String = ""
        Try
            firstRow = MDXML.Get_Metadata_DataByID(TagID)(0)

            'vytvorit pattern pro hodnotu metadat $filename posunuto o 1 hodinu $pattern
            If PosunCasu.MoveForward Then
                ' The forward or backward settings format gets an empty first argument, followed
                ' by the six shift parts from year down to second.
                pattern = String.Format(My.Settings.AF_date_shift_pattern_forward, "", PosunCasu.Year, PosunCasu.Month, PosunCasu.Day, PosunCasu.Hour, PosunCasu.Minute, PosunCasu.Second)
            Else
                pattern = String.Format(My.Settings.AF_date_shift_pattern_back, "", PosunCasu.Year, PosunCasu.Month, PosunCasu.Day, PosunCasu.Hour, PosunCasu.Minute, PosunCasu.Second)
            End If

            With firstRow
                'class.name
                subD = New EXIFeditor.PopisZmen(.Tag, String.Format("{0}.{1}", .TagClass, .TagName), EXIFeditor.Metadata.T_Date, Nothing, Nothing, pattern)
            End With
        Catch ex As Exception
            'nic
        End Try
        Return subD
    End Function
End Class
