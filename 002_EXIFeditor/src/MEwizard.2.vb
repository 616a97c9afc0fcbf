' A six-page wizard form that applies one batch metadata change to many image files. The user
' picks a mode (edit text tags or shift the date) with one of two glass buttons, adds files, fills
' in values on page four, reviews a summary tree on page five, and page six writes the change to
' each file and reports per-file results in a grid. Navigation is tracked in stepIndex, which the
' ShowFromNext/ShowFromBack handlers move and UpdateTitle uses to run each page's work. Rezim,
' vybrane_soubory, the edit controls and SeznamZmen carry state between pages: BuildSummary fills
' SeznamZmen and Action consumes it.
Imports EXIFeditor.EXIFeditor
Imports System.IO

Public Class MEwizard
    Inherits System.Windows.Forms.Form

    Private Const TitulekOkna As String = "MetaEditor wizard"

    ''' <summary>
    ''' Header message IDs indexed by stepIndex - 1, one per wizard page. Each message must contain
    ''' a "|" separating the header title from its description, or UpdateTitle fails when it reads
    ''' part 1.
    ''' </summary>
    Private StepsMsgs() As Integer = New Integer() {154, 155, 156, 160, 161, 168}
    Dim MDXML As MDXMLclass = Nothing
    ''' <summary>
    ''' One-based number of the page currently shown. It starts at 1 for the first page and is
    ''' changed only by PosunVpred and PosunVzad.
    ''' </summary>
    Dim stepIndex As Integer = 1
    ''' <summary>
    ''' Nothing converts to 0 for an enum, so the wizard starts in Nevybrano until a mode button is
    ''' clicked.
    ''' </summary>
    Dim Rezim As MujRezim = Nothing
    ''' <summary>
    ''' Full paths of the chosen files in the order they were added. It is used to skip duplicates
    ''' and as the work list for the summary and for Action.
    ''' </summary>
    Dim vybrane_soubory As New ArrayList

    ''' <summary>
    ''' Tag IDs for the text-edit page, in display order. MDXML.isTagDate decides whether each one
    ''' gets a date box or a text box.
    ''' </summary>
    Private SeznamTaguProEdit() As Integer = New Integer() {183, 170, 171, 169, 184, 203} 'Datetime,  DocumentName, Artist, ImageDescriptions, UserComment, Copyright
    ''' <summary>
    ''' Edit controls created once on page four, in the same order as SeznamTaguProEdit.
    ''' BuildSummary reads them back.
    ''' </summary>
    Dim EditText_controls As New ArrayList
    Dim Datum_control As wizard_shift_date = Nothing
    ''' <summary>
    ''' PopisZmen templates built in BuildSummary without any old value. Action combines them with
    ''' each file's current values.
    ''' </summary>
    Dim SeznamZmen As New ArrayList

    ''' <summary>
    ''' MDXML is loaded first because UpdateTitle and every caption below read their text from it by
    ''' message ID.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MDXML = New MDXMLclass
        MDXML.LoadData()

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

        ' Every page moves stepIndex in both directions. Pages 2 and 3 also have Handles-based
        ' ShowFromNext handlers, so both handlers run when those pages appear.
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

    Private Sub PosunVpred(ByVal sender As Object, ByVal e As System.EventArgs)
        stepIndex += 1
        UpdateTitle()
    End Sub

    Private Sub PosunVzad(ByVal sender As Object, ByVal e As System.EventArgs)
        stepIndex -= 1
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Sets the window title from a format message with the current step and page count, for
    ''' example step 3 of 6. It then sets the header text and runs the work for pages 4 to 6.
    ''' </summary>
    Private Sub UpdateTitle()
        Dim ctl As Control = Nothing

        Text = String.Format(MDXML.Get_MessagesByID(153), stepIndex, Wizard1.Pages.Count)
        Header1.Title = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1)).Split("|"c)(0)
        Header1.Description = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1)).Split("|"c)(1)

        ' The page-4 controls are built only when the panel is empty, so entered values survive
        ' Back/Next. Going back and switching mode only swaps which panel is visible.
        Select Case stepIndex
            Case 4
                Select Case Rezim
                    Case MujRezim.EditText
                        FlowLayoutPanel1.Visible = True
                        FlowLayoutPanel2.Visible = False

                        If FlowLayoutPanel1.Controls.Count = 0 Then
                            FlowLayoutPanel1.Controls.Clear()
                            EditText_controls.Clear()
                            For Each TagID As Integer In SeznamTaguProEdit
                                ' Date tags get a date box so their value reaches the DateTime
                                ' overload of GetPopisZmen; other tags use the string overload.
                                If MDXML.isTagDate(TagID) Then
                                    ctl = New wizard_edit_datebox(TagID, MDXML)
                                Else
                                    ctl = New wizard_edit_textbox(TagID, MDXML)
                                End If
                                FlowLayoutPanel1.Controls.Add(ctl)
                                EditText_controls.Add(ctl)
                            Next
                        End If

                    Case MujRezim.Datum
                        FlowLayoutPanel1.Visible = False
                        FlowLayoutPanel2.Visible = True
                        If FlowLayoutPanel2.Controls.Count = 0 Then
                            ' Datum_control is assigned only here. BuildSummary in date mode
                            ' depends on page four having been shown once in that mode.
                            ctl = New wizard_shift_date
                            FlowLayoutPanel2.Controls.Add(ctl)
                            Datum_control = CType(ctl, wizard_shift_date)
                        End If
                End Select
            ' The summary is rebuilt each time page five appears, so values changed after going
            ' back are picked up.
            Case 5 'summary  
                BuildSummary()
            ' Back and Cancel are disabled before Action runs. Action runs on the UI thread and
            ' keeps the form responsive only through DoEvents.
            Case 6 'last page
                Wizard1.BackEnabled = False
                Wizard1.CancelEnabled = False
                Action()
        End Select

    End Sub

    Private Enum MujRezim
        Nevybrano = 0
        EditText = 1
        Datum = 2
    End Enum

    ''' <summary>
    ''' The hover text comes from the button's Tag, which is parsed as a message ID.
    ''' </summary>
    Private Sub GlassButton1_MouseEnter(sender As Object, e As EventArgs) Handles change_text_btn.MouseEnter, shift_date_btn.MouseEnter
        ZobrazNapoveduKTlacitku(CType(sender, Glass.GlassButton))
    End Sub

    Private Sub GlassButton1_MouseLeave(sender As Object, e As EventArgs) Handles change_text_btn.MouseLeave, shift_date_btn.MouseLeave
        descr.Text = ""
    End Sub

    Private Sub GlassButton1_Click(sender As Object, e As EventArgs) Handles change_text_btn.Click, shift_date_btn.Click
        SelectedButton(CType(sender, Glass.GlassButton))
    End Sub

    ''' <summary>
    ''' Highlights the clicked button in orange and resets every other glass button on the current
    ''' page to white. The mode is picked by comparing the button's lower-cased Name, so renaming a
    ''' button changes which mode it selects.
    ''' </summary>
    Private Sub SelectedButton(btn As Glass.GlassButton)
        Dim glass_btn As Glass.GlassButton = Nothing

        For Each gls As Control In Wizard1.Page.Controls
            If TypeOf (gls) Is Glass.GlassButton Then
                glass_btn = CType(gls, Glass.GlassButton)
                With glass_btn
                    If glass_btn.Name = btn.Name Then
                        .BackColor = Color.DarkOrange
                        .ShineColor = Color.Orange
                        .OuterBorderColor = Color.OrangeRed
                        Select Case glass_btn.Name.ToLower.Trim
                            Case "change_text_btn"
                                Rezim = MujRezim.EditText
                            Case "shift_date_btn"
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

    Private Sub ZobrazNapoveduKTlacitku(btn As Glass.GlassButton)
        descr.Text = MDXML.Get_MessagesByID(CInt(btn.Tag))
    End Sub

    ''' <summary>
    ''' When the user returns to page two, Next stays enabled only if a mode was already chosen.
    ''' </summary>
    Private Sub WizardPage2_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage2.ShowFromNext
        Wizard1.NextEnabled = Not Rezim.Equals(MujRezim.Nevybrano)
    End Sub

    ''' <summary>
    ''' Page three allows Next only once at least one file is in the list.
    ''' </summary>
    Private Sub WizardPage3_ShowFromNext(sender As Object, e As EventArgs) Handles WizardPage3.ShowFromNext
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
    End Sub

    ''' <summary>
    ''' Adds the chosen files as thumbnail items. Paths already listed are skipped by an exact
    ''' string match in ArrayList.Contains.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ofd As New OpenFileDialog
        Dim pici As small_picture_item = Nothing

        With ofd
            .Multiselect = True
            .Filter = MDXML.Get_MessagesByID(2)
            If Not .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        With LoadingCircle1
            .Visible = True
            .Active = True
        End With

        For Each soubor As String In ofd.FileNames
            If Not vybrane_soubory.Contains(soubor) Then
                Cursor.Current = Cursors.WaitCursor

                pici = New small_picture_item(soubor)
                ' The handler has no parameters; VB's relaxed delegate conversion lets it
                ' subscribe to CheckedChanged. Each checkbox change re-evaluates the remove link.
                AddHandler pici.CheckBox1.CheckedChanged, AddressOf PovolitOdebrani
                vybrane_soubory.Add(soubor)
                seznam_fotek.Controls.Add(pici)

                ' DoEvents after each thumbnail keeps the loading circle animating and the list
                ' growing while a large selection loads.
                My.Application.DoEvents()
            End If
        Next

        With LoadingCircle1
            .Visible = False
            .Active = False
        End With

        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enables the remove-selected link only while at least one thumbnail is checked.
    ''' </summary>
    Private Sub PovolitOdebrani()
        Dim num_selected As Integer = PocetZaskrtnutych()
        LinkLabel2.Enabled = Not num_selected.Equals(0)
    End Sub

    ''' <summary>
    ''' Counts checked thumbnails by casting every control in seznam_fotek to small_picture_item. If
    ''' a cast or access throws, the count gathered up to that point is returned.
    ''' </summary>
    Private Function PocetZaskrtnutych() As Integer
        Dim spi As small_picture_item

        Dim num_selected As Integer = 0
        Try
            For Each spi In seznam_fotek.Controls
                If spi.CheckBox1.Checked Then num_selected += 1
            Next
        Catch EX As Exception
        End Try

        Return num_selected
    End Function

    ''' <summary>
    ''' Asks for confirmation showing the checked count, then gathers the checked items into a
    ''' separate list. They are removed afterwards because removing from Controls while enumerating
    ''' it would break the loop.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim ArrayProMazani As New ArrayList
        Dim spi As small_picture_item

        If Not MsgBox(String.Format(MDXML.Get_MessagesByID(159), PocetZaskrtnutych), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Sub

        For Each spi In seznam_fotek.Controls
            If spi.CheckBox1.Checked Then
                ArrayProMazani.Add(spi)
            End If
        Next

        OdstranitFotkyZeSeznamu(ArrayProMazani)
    End Sub

    ''' <summary>
    ''' Removes every thumbnail after a confirmation, using the same two-pass collect-then-remove
    ''' approach.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim ArrayProMazani As New ArrayList
        Dim spi As small_picture_item

        If Not MsgBox(MDXML.Get_MessagesByID(171), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Sub

        For Each spi In seznam_fotek.Controls
            ArrayProMazani.Add(spi)
        Next

        OdstranitFotkyZeSeznamu(ArrayProMazani)
    End Sub

    ''' <summary>
    ''' Removes each item's control and its path, relying on spi.Filename being the same string that
    ''' was added to vybrane_soubory. It then recomputes the Next button and the remove-link state.
    ''' </summary>
    Private Sub OdstranitFotkyZeSeznamu(Seznam As ArrayList)
        Dim spi As small_picture_item

        For Each spi In Seznam
            seznam_fotek.Controls.Remove(spi)
            vybrane_soubory.Remove(spi.Filename)
        Next

        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)

        PovolitOdebrani()
    End Sub

    ''' <summary>
    ''' The tree must already contain root nodes keyed "files_node" and "action_node". Both are
    ''' cleared and refilled, and SeznamZmen is rebuilt from scratch.
    ''' </summary>
    Private Sub BuildSummary()
        Dim main As TreeNode = Nothing
        Dim datum_tlacitko As wizard_edit_datebox = Nothing
        Dim text_tlacitko As wizard_edit_textbox = Nothing
        Dim szdatum_text As String = ""
        Dim DateTime_metadata As MDXMLclass.metadataRow = Nothing

        main = tree_summary.Nodes("files_node")
        main.Text = String.Format(MDXML.Get_MessagesByID(136), vybrane_soubory.Count)
        main.Nodes.Clear()
        For Each sf As String In vybrane_soubory
            main.Nodes.Add(sf)
        Next
        main.Collapse()

        main = tree_summary.Nodes("action_node")
        main.Nodes.Clear()
        SeznamZmen.Clear()
        Select Case Rezim
            Case MujRezim.EditText
                main.Text = String.Format(MDXML.Get_MessagesByID(164), MDXML.Get_MessagesByID(162))
                ' Only edit controls marked Selected become tree nodes and change templates. Each
                ' node is keyed by its checkbox text and uses image index 1.
                For Each ctl As Control In EditText_controls
                    If TypeOf (ctl) Is wizard_edit_datebox Then
                        datum_tlacitko = CType(ctl, wizard_edit_datebox)
                        If datum_tlacitko.Selected Then
                            main.Nodes.Add(datum_tlacitko.CheckBox1.Text, String.Format("{0} = '{1}'", datum_tlacitko.CheckBox1.Text, datum_tlacitko.Value), 1, 1)
                            SeznamZmen.Add(GetPopisZmen(datum_tlacitko.TagID, datum_tlacitko.Value))
                        End If
                    Else
                        text_tlacitko = CType(ctl, wizard_edit_textbox)
                        If text_tlacitko.Selected Then
                            main.Nodes.Add(text_tlacitko.CheckBox1.Text, String.Format("{0} = '{1}'", text_tlacitko.CheckBox1.Text, text_tlacitko.Value), 1, 1)
                            SeznamZmen.Add(GetPopisZmen(text_tlacitko.TagID, text_tlacitko.Value))
                        End If
                    End If
                Next
            Case MujRezim.Datum
                main.Text = String.Format(MDXML.Get_MessagesByID(164), MDXML.Get_MessagesByID(163))
                ' Date mode always targets the tag named "Image.DateTime", taking the first
                ' matching metadata row.
                DateTime_metadata = MDXML.Get_Metadata_DataByTagName("Image.DateTime")(0)
                With Datum_control.Value

                    ' The summary line uses one format message with a direction word (message 166
                    ' or 167) and the six shift components.
                    If .MoveForward Then
                        szdatum_text = String.Format(MDXML.Get_MessagesByID(165), MDXML.Get_MessagesByID(166), .Year, .Month, .Day, .Hour, .Minute, .Second)
                    Else
                        szdatum_text = String.Format(MDXML.Get_MessagesByID(165), MDXML.Get_MessagesByID(167), .Year, .Month, .Day, .Hour, .Minute, .Second)
                    End If

                    ' The PosunCasu overload stores the shift as an AdvancedFeature string rather
                    ' than as a new value.
                    SeznamZmen.Add(GetPopisZmen(DateTime_metadata.ID, Datum_control.Value))

                    main.Nodes.Add(Datum_control.Name, szdatum_text, 1, 1)
                End With

        End Select
        main.Expand()
    End Sub

    ''' <summary>
    ''' Fills a results table with one row per file, then processes the files in order, updating
    ''' each row's status, result and icon as work proceeds.
    ''' </summary>
    Private Sub Action()
        Dim dt As results.resultsDataTable = Nothing
        Dim dr As results.resultsRow = Nothing
        Dim MD_exif As Metadata = Nothing
        Dim MD_zmen As Metadata.MD_row
        Dim Pom_seznam_zmen As New ArrayList
        Dim rpt As String = ""
        Dim zmena As PopisZmen = Nothing

        Dim ImgPlay As MemoryStream = New MemoryStream
        Dim ImgNext As MemoryStream = New MemoryStream
        Dim ImgComplete As New MemoryStream
        Dim ImgFailed As MemoryStream = New MemoryStream
        Dim MD_temp As New Hashtable
        Dim seznam_pom As New ArrayList

        Try
            'Nastaveni gui
            Cursor.Current = Cursors.WaitCursor
            With LoadingCircle1
                .Visible = True
                .Active = True
            End With

            dt = New results.resultsDataTable()
            dgv.DataSource = dt

            ' These column names come from the results dataset. The ID and full-path columns are
            ' hidden but remain in the bound rows.
            dgv.Columns("ID").Visible = False
            dgv.Columns("filename_fullpath").Visible = False
            dgv.Columns("icon").HeaderText = ""
            dgv.Columns("icon").Width = 25
            dgv.Columns("filename").Width = 150
            dgv.Columns("status").Width = 100
            dgv.Columns("result").Width = 250

            ' Status icons are stored as PNG bytes because the icon column holds byte arrays.
            My.Resources._24_control_pause.Save(ImgPlay, Imaging.ImageFormat.Png)
            My.Resources._24_arrow_next.Save(ImgNext, Imaging.ImageFormat.Png)
            My.Resources._24_em_check.Save(ImgComplete, Imaging.ImageFormat.Png)
            My.Resources._24_message_warn.Save(ImgFailed, Imaging.ImageFormat.Png)

            'Napln tabulky vsemi soubory
            For Each soubor As String In vybrane_soubory
                dr = dt.NewRow
                With dr
                    .filename = IO.Path.GetFileName(soubor)
                    .result = ""
                    .status = ""
                    .icon = ImgPlay.GetBuffer()
                    .filename_fullpath = soubor
                End With
                dt.Rows.Add(dr)
            Next

            'Zpracuj jeden soubor po druhem
            For Each dr In dt.Rows
                With dr
                    .result = ""
                    .status = MDXML.Get_MessagesByID(169)
                    .icon = ImgNext.GetBuffer()
                    My.Application.DoEvents()
                    dgv.Refresh()

                    ' A per-file Try records a failing file's message in its row and continues
                    ' with the next file. The outer Try stops the whole batch only on an error
                    ' outside this loop.
                    Try
                        'prepare metadata
                        MD_exif = New Metadata(.filename_fullpath, MDXML.GetMetadataDatatable)
                        MD_exif.ReadAllMetadata()
                        MD_temp = MD_exif.g

                        'prepare seznam_zmen
                        Pom_seznam_zmen.Clear()
                        ' Each template is copied with this file's current value. A Nothing
                        ' template or a tag missing from the file throws here, so that file is
                        ' reported as failed.
                        For Each zm As PopisZmen In SeznamZmen
                            MD_zmen = CType(MD_temp(Metadata.BezClass(zm.Nazev)), Metadata.MD_row)
                            zmena = New PopisZmen(zm.Tag, zm.Nazev, zm.Type, MD_zmen.Value, zm.NovaHodnota, zm.AdvancedFeature)
                            Pom_seznam_zmen.Add(zmena)
                        Next

                        'Zapiseme zmeny
                        seznam_pom = MD_exif.ZapsatBezRekomprese(Pom_seznam_zmen, True, "", "", System.Windows.Media.Imaging.TiffCompressOption.None)
                        ' An empty report from LogComplete counts as success; any text is shown in
                        ' the row as the error.
                        rpt = funkce.LogComplete(seznam_pom)

                        If rpt = "" Then
                            With dr
                                .result = "OK"
                                .status = "finished"
                                .icon = ImgComplete.GetBuffer()
                            End With
                        Else
                            With dr
                                .result = String.Format("error: ({0})", rpt)
                                .status = "finished"
                                .icon = ImgFailed.GetBuffer()
                            End With
                        End If

                    Catch exSoubor As Exception
                        .result = String.Format("error: ({0})", exSoubor.Message)
                        .status = "finished"
                        .icon = ImgFailed.GetBuffer()
                    End Try

                    'Refresh
                    dgv.Refresh()
                End With
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, TitulekOkna)
        End Try

        'Reset GUI
        With LoadingCircle1
            .Visible = False
            .Active = False
        End With

        descr.Text = MDXML.Get_MessagesByID(170)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Looks up the tag by ID and builds a date change named TagClass.TagName with no old value. If
    ''' the lookup fails, the exception is swallowed and Nothing is returned.
    ''' </summary>
    Private Function GetPopisZmen(TagID As Integer, DateValue As DateTime) As PopisZmen
        Dim metadata_row As MDXMLclass.metadataRow
        Dim zmena As PopisZmen = Nothing

        metadata_row = Nothing
        Try
            metadata_row = MDXML.Get_Metadata_DataByID(TagID)(0)
            zmena = New PopisZmen(metadata_row.Tag, metadata_row.TagClass & "." & metadata_row.TagName, Metadata.T_Date, Nothing, DateValue, "")
        Catch ex As Exception
        End Try

        Return zmena
    End Function

    ''' <summary>
    ''' String version of the same lookup. On failure it also returns Nothing, which Action later
    ''' reports as an error for every file.
    ''' </summary>
    Private Function GetPopisZmen(TagID As Integer, StringValue As String) As PopisZmen
        Dim metadata_row As MDXMLclass.metadataRow
        Dim zmena As PopisZmen = Nothing

        metadata_row = Nothing
        Try
            metadata_row = MDXML.Get_Metadata_DataByID(TagID)(0)
            zmena = New PopisZmen(metadata_row.Tag, metadata_row.TagClass & "." & metadata_row.TagName, Metadata.T_String, Nothing, StringValue, "")
        Catch ex As Exception
        End Try

        Return zmena
    End Function

    ''' <summary>
    ''' Builds a date-shift change whose new value is Nothing. The shift is encoded into
    ''' AdvancedFeature using the forward or backward pattern from settings, with an empty first
    ''' argument followed by year, month, day, hour, minute and second.
    ''' </summary>
    Private Function GetPopisZmen(TagID As Integer, PosunCasu As funkce.PosunCasu_Structure) As PopisZmen
        Dim metadata_row As MDXMLclass.metadataRow
        Dim zmena As PopisZmen = Nothing
        Dim AF As String

        metadata_row = Nothing
        AF = ""
        Try
            metadata_row = MDXML.Get_Metadata_DataByID(TagID)(0)
            If PosunCasu.MoveForward Then
                AF = String.Format(My.Settings.AF_date_shift_pattern_forward, "", PosunCasu.Year, PosunCasu.Month, PosunCasu.Day, PosunCasu.Hour, PosunCasu.Minute, PosunCasu.Second)
            Else
                AF = String.Format(My.Settings.AF_date_shift_pattern_back, "", PosunCasu.Year, PosunCasu.Month, PosunCasu.Day, PosunCasu.Hour, PosunCasu.Minute, PosunCasu.Second)
            End If
            zmena = New PopisZmen(metadata_row.Tag, metadata_row.TagClass & "." & metadata_row.TagName, Metadata.T_Date, Nothing, Nothing, AF)
        Catch ex As Exception
        End Try

        Return zmena
    End Function

End Class
