' Runs a seven-page wizard that exports the metadata of chosen photos to a TXT or XML file, or
' imports metadata from an XML file of the same layout back into photos. Navigation events from
' every page move stepIndex, and UpdateTitle then sets the header text and decides, step by step,
' whether Next is enabled. Button clicks fill Rezim and MojeOption, and the photo list fills
' vybrane_soubory. Picking a path fills ExportImportSoubor and, for import, parses the XML into
' soubory_v_XML. Page 6 shows a summary built from that state, and entering page 7 runs the chosen
' operation synchronously, which reports each file into the result tree under tn_root through the
' ZobrazVysledek overloads.
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class ExportImportWizard

    Private Const TitulekOkna As String = "Export / Import wizard"
    ''' <summary>
    ''' 1-based number of the page shown; UpdateTitle uses it as the page number in the window title
    ''' and, minus one, as an index into StepsMsgs.
    ''' </summary>
    Private stepIndex As Integer = 1                                                            ' aktualní krok
    ''' <summary>
    ''' Created and loaded in ExportImportWizard_Load; every caption and message in the wizard is
    ''' read through it by numeric ID, so it must be loaded before anything else runs.
    ''' </summary>
    Private MDXML As MDXMLclass = Nothing
    ''' <summary>
    ''' Message IDs of the header text for pages 1 to 7, in page order; each message must contain a
    ''' '|' because UpdateTitle reads the parts before and after it unconditionally.
    ''' </summary>
    Private StepsMsgs() As Integer = {187, 188, 189, 190, 191, 192, 206}
    ''' <summary>
    ''' Export or import, set on page 2 by SelectedButton; choosing either one resets MojeOption, so
    ''' the option on page 4 must be picked again after a mode change.
    ''' </summary>
    Private Rezim As MujRezim = MujRezim.Nevybrano
    Private MojeOption As MyOptions = MyOptions.Nevybrano
    ''' <summary>
    ''' Full paths of the photos listed on page 3, kept in step with the small_picture_item controls
    ''' in seznam_fotek; both exports and the single-entry import work on this list.
    ''' </summary>
    Private vybrane_soubory As New ArrayList
    ''' <summary>
    ''' Path typed or picked on page 5; TextBox1_TextChanged copies it here, and every operation
    ''' reads or writes this path.
    ''' </summary>
    Private ExportImportSoubor As String = ""
    ''' <summary>
    ''' Parsed import document; it is dropped again when its root element has the wrong name.
    ''' </summary>
    Private xdoc As XmlDocument = Nothing
    ''' <summary>
    ''' Maps each filename stored in the XML to an ArrayList of MD_row read from that file's Tag
    ''' elements; OpenXML rebuilds it on every call.
    ''' </summary>
    Private soubory_v_XML As Hashtable
    ''' <summary>
    ''' Stays 0 when the XML header could not be read; OpenXML then stops before reading any file
    ''' entry.
    ''' </summary>
    Private verze_v_XML As Integer = 0
    Private export_dne As String = ""
    ''' <summary>
    ''' Stays Nothing until the tag dialog opened by LinkLabel4 is confirmed; DoImportOne then uses
    ''' only these rows instead of every row of the chosen XML entry.
    ''' </summary>
    Private vybrane_tagy As ArrayList
    ''' <summary>
    ''' Becomes True only after OpenXML has read the whole document without an exception.
    ''' </summary>
    Private import_XML_is_OK As Boolean = False
    ''' <summary>
    ''' Root of the result tree on page 7; its text carries the photo count and elapsed seconds, and
    ''' each ZobrazVysledek call adds one child under it.
    ''' </summary>
    Private tn_root As TreeNode = Nothing
    Private img_list As ImageList = Nothing

    Private Enum MujRezim
        Nevybrano = 0
        Export = 1
        Import = 2
    End Enum
    Private Enum MyOptions
        Nevybrano = 0
        ExportTXT = 3
        ExportXML = 4
        ImportAllFiles = 5
        ImportOne = 6
    End Enum

    Private Sub ExportImportWizard_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' načítáme aktuální jazykovou mutaci
        MDXML = New MDXMLclass
        MDXML.LoadData()

        ' The seconds argument starts at 0 and is replaced with the measured duration when step 7
        ' finishes.
        tn_root = result_tree.Nodes.Add(String.Format(MDXML.Get_MessagesByID(211, ""), funkce.SeznamFotek.Count, 0))

        With LoadingCircle1
            .StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.MacOSX
            .RotationSpeed = 10
            .NumberSpoke = 12
        End With

        ' Sets the header for the first page before any navigation event has changed stepIndex.
        UpdateTitle()   ' aktualizujeme nadpis ve formu

        InfoPage1.PageTitle = MDXML.Get_MessagesByID(179, "")   ' nastavujeme aktuální text úvodní stránky
        InfoPage1.PageText = MDXML.Get_MessagesByID(180, "")
        Label3.Text = MDXML.Get_MessagesByID(181, "")
        Label4.Text = MDXML.Get_MessagesByID(182, "")

        ' Each page shown going forward adds one to stepIndex and each page shown going back
        ' subtracts one, so stepIndex matches the page number only while pages are visited
        ' strictly in sequence.
        AddHandler WizardPage1.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage2.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage3.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage4.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage5.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage6.ShowFromNext, New EventHandler(AddressOf PosunVpred)
        AddHandler WizardPage7.ShowFromNext, New EventHandler(AddressOf PosunVpred)

        AddHandler WizardPage1.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage2.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage3.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage4.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage5.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage6.ShowFromBack, New EventHandler(AddressOf PosunVzad)
        AddHandler WizardPage7.ShowFromBack, New EventHandler(AddressOf PosunVzad)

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
    ''' Refreshes the window title and header for the current step and applies that step's rules for
    ''' the Next button; for step 7 it also runs the selected operation, so moving onto the last
    ''' page is what starts the work.
    ''' </summary>
    Private Sub UpdateTitle()
        Dim na_tlacitko As Control = Nothing
        Dim start_cas As Date = Now

        ' Message 153 is a format string that receives the current step and the number of wizard
        ' pages.
        Text = String.Format(MDXML.Get_MessagesByID(153, ""), stepIndex, Wizard1.Pages.Count)
        ' StepsMsgs is indexed from 0, so stepIndex 4 reads message 190; the part before '|'
        ' becomes the title and the part after it becomes the description.
        Header1.Title = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1), "").Split("|"c)(0)
        Header1.Description = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1), "").Split("|"c)(1)
        descr.Text = ""
        Select Case stepIndex
            Case 2
                Label2.Text = MDXML.Get_MessagesByID(204, "")
                ' Next stays off on page 2 until export or import has been clicked.
                Wizard1.NextEnabled = Not Rezim.Equals(MujRezim.Nevybrano)
            Case 4
                Select Case Rezim
                    ' The description serves as a format string here and receives the lowercased
                    ' mode caption as its argument.
                    Case MujRezim.Export : Header1.Description = String.Format(Header1.Description, MDXML.Get_MessagesByID(181, "").ToLower)
                    Case MujRezim.Import : Header1.Description = String.Format(Header1.Description, MDXML.Get_MessagesByID(182, "").ToLower)
                End Select
                ' Page 4 needs an option; SelectedButton turns Next on once one of the option
                ' buttons is clicked.
                Wizard1.NextEnabled = Not MojeOption.Equals(MyOptions.Nevybrano)
            Case 5
                Label8.Text = MDXML.Get_MessagesByID(203, "")
                LinkLabel4.Text = MDXML.Get_MessagesByID(210, "")
                ' GroupBox1 is visible only when a single XML entry is to be imported into the
                ' selected photos.
                GroupBox1.Visible = Rezim.Equals(MujRezim.Import) And MojeOption.Equals(MyOptions.ImportOne)
                Select Case Rezim
                    Case MujRezim.Export : Header1.Description = String.Format(Header1.Description, MDXML.Get_MessagesByID(181, "").ToLower)
                    Case MujRezim.Import : Header1.Description = String.Format(Header1.Description, MDXML.Get_MessagesByID(182, "").ToLower)
                End Select
                If Rezim = MujRezim.Export Then
                    Label7.Text = MDXML.Get_MessagesByID(201, "")
                Else
                    Label7.Text = MDXML.Get_MessagesByID(202, "")
                End If
                ' For import, Next needs an existing file. For export the expression is False, and
                ' Next then depends on TextBox1_TextChanged, which enables it for any non-empty
                ' path.
                Wizard1.NextEnabled = Rezim.Equals(MujRezim.Import) And File.Exists(TextBox1.Text) And Not TextBox1.Text = ""
            Case 6
                Label1.Text = MDXML.Get_MessagesByID(205, "")
                ' The summary is rebuilt every time page 6 is reached, so choices changed after
                ' going back are shown.
                BuildSummary()
            Case 7
                ' Back and Cancel are switched off before the work starts and are not switched on
                ' again in this method.
                Wizard1.BackEnabled = False
                Wizard1.CancelEnabled = False
                With LoadingCircle1
                    .Visible = True
                    .Active = True
                End With
                start_cas = Now
                Select Case MojeOption
                    Case MyOptions.ExportTXT : DoExportTXT()
                    Case MyOptions.ExportXML : DoExportXML()
                    Case MyOptions.ImportAllFiles : DoImportAll()
                    Case MyOptions.ImportOne : DoImportOne()
                End Select
                With LoadingCircle1
                    .Visible = False
                    .Active = False
                End With
                ' Elapsed time is rounded to one decimal, so 3.46 seconds shows as 3.5. The count
                ' comes from funkce.SeznamFotek, not from the files actually processed.
                tn_root.Text = String.Format(MDXML.Get_MessagesByID(211, ""), funkce.SeznamFotek.Count, Math.Round(Now.Subtract(start_cas).TotalSeconds, 1))
                tn_root.Expand()
        End Select
    End Sub

    Private Sub ZobrazNapoveduKTlacitku(ByVal btn As Glass.GlassButton)
        ' Each button's Tag holds the message ID of its help text; CInt throws if a Tag is not
        ' numeric.
        descr.Text = MDXML.Get_MessagesByID(CInt(btn.Tag), "")
    End Sub

    Private Sub export_btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles import_btn.MouseEnter, export_btn.MouseEnter
        ZobrazNapoveduKTlacitku(CType(sender, Glass.GlassButton))
    End Sub

    Private Sub export_btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles import_btn.MouseLeave, export_btn.MouseLeave
        descr.Text = ""
    End Sub

    Private Sub export_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles export_btn.Click, import_btn.Click
        SelectedButton(CType(sender, Glass.GlassButton))
    End Sub

    ''' <summary>
    ''' Highlights the clicked button and resets every other GlassButton on the current page, then
    ''' derives Rezim or MojeOption from the clicked button's name. The same method serves page 2
    ''' (export_btn, import_btn) and page 4 (option1_btn, option2_btn).
    ''' </summary>
    Private Sub SelectedButton(ByVal btn As Glass.GlassButton)
        Dim b As Glass.GlassButton = Nothing

        For Each Kontrolka As Control In Wizard1.Page.Controls
            If TypeOf Kontrolka Is Glass.GlassButton Then
                b = CType(Kontrolka, Glass.GlassButton)
                With b
                    If b.Name = btn.Name Then                       ' zvolené tlačítko
                        .BackColor = Color.DarkOrange
                        .ShineColor = Color.Orange
                        .OuterBorderColor = Color.OrangeRed
                        ' Names are compared lowercased and trimmed, so they must match the
                        ' designer names apart from letter case.
                        Select Case b.Name.ToLower.Trim
                            Case "export_btn" : Rezim = MujRezim.Export : MojeOption = MyOptions.Nevybrano
                            Case "import_btn" : Rezim = MujRezim.Import : MojeOption = MyOptions.Nevybrano
                        End Select
                        ' The option buttons mean different things per mode: with Export,
                        ' option2_btn gives ExportXML; with Import, it gives ImportOne.
                        If Rezim = MujRezim.Export Then
                            Select Case b.Name.ToLower.Trim
                                Case "option1_btn" : MojeOption = MyOptions.ExportTXT
                                Case "option2_btn" : MojeOption = MyOptions.ExportXML
                            End Select
                        End If
                        If Rezim = MujRezim.Import Then
                            Select Case b.Name.ToLower.Trim
                                Case "option1_btn" : MojeOption = MyOptions.ImportAllFiles
                                Case "option2_btn" : MojeOption = MyOptions.ImportOne
                            End Select
                        End If
                    Else                                            ' ostatní ostatní čuňata
                        .BackColor = Color.White
                        .ShineColor = Color.White
                        .OuterBorderColor = Color.Silver
                    End If
                End With
            End If
        Next
        ' Next is enabled after any click here, since the click has just chosen a mode or an
        ' option.
        Wizard1.NextEnabled = True
    End Sub

    ''' <summary>
    ''' Fills page 3 with the photos from funkce.SeznamFotek the first time it is shown. Later
    ''' visits keep the current list unless every photo was removed, in which case the list is
    ''' filled again.
    ''' </summary>
    Private Sub WizardPage3_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage3.ShowFromNext
        Dim obrazek As small_picture_item = Nothing
        Dim soubor As String

        If vybrane_soubory.Count > 0 Then Exit Sub

        Cursor.Current = Cursors.Default
        With LoadingCircle1
            .Visible = True
            .Active = True
        End With

        For Each soubor In funkce.SeznamFotek
            Cursor.Current = Cursors.WaitCursor
            obrazek = New small_picture_item(soubor)
            ' PovolitOdebrani takes no parameters; VB's relaxed delegate conversion still lets it
            ' handle CheckedChanged.
            AddHandler obrazek.CheckBox1.CheckedChanged, New System.EventHandler(AddressOf PovolitOdebrani)
            vybrane_soubory.Add(soubor)
            seznam_fotek.Controls.Add(obrazek)
            ' DoEvents lets the form repaint between thumbnails, so the list and the loading
            ' circle update while many photos load.
            My.Application.DoEvents()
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
        Dim i As Integer = PocetZaskrtnutych()
        LinkLabel2.Enabled = Not i.Equals(0)
    End Sub

    Private Function PocetZaskrtnutych() As Integer
        Dim Obrazek As small_picture_item = Nothing
        Dim i As Integer = 0

        Try
            ' Every control in seznam_fotek is cast to small_picture_item; a control of another
            ' type throws, and the catch then returns the count gathered up to that point.
            For Each Obrazek In seznam_fotek.Controls
                If Obrazek.CheckBox1.Checked Then i += 1
            Next
        Catch ex As Exception
        End Try
        Return i
    End Function

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim Seznam As New ArrayList
        Dim obrazek As small_picture_item

        ' The confirmation text contains the number of checked photos.
        If MsgBox(String.Format(MDXML.Get_MessagesByID(159, ""), PocetZaskrtnutych), MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        ' zjišťujeme soubory pro odstranění
        For Each obrazek In seznam_fotek.Controls
            ' Checked items are collected into Seznam first and removed afterwards, because
            ' removing controls while enumerating seznam_fotek.Controls would change the
            ' collection being enumerated.
            If obrazek.CheckBox1.Checked Then Seznam.Add(obrazek)
        Next
        ' odstraňujeme fotky
        OdstranitFotkyZeSeznamu(Seznam)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim Seznam As New ArrayList
        Dim obrazek As small_picture_item

        If MsgBox(MDXML.Get_MessagesByID(171, ""), MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        ' zjišťujeme soubory pro odstranění
        For Each obrazek In seznam_fotek.Controls
            ' Every thumbnail goes into the separate list for the same reason, so the whole page
            ' is cleared after one confirmation.
            Seznam.Add(obrazek)
        Next
        ' odstraňujeme fotky
        OdstranitFotkyZeSeznamu(Seznam)
    End Sub

    ''' <summary>
    ''' Removes each given thumbnail from the panel and its path from vybrane_soubory, then updates
    ''' Next and the remove link; when the list ends up empty, Next is disabled.
    ''' </summary>
    Private Sub OdstranitFotkyZeSeznamu(ByVal Seznam As ArrayList)
        Dim obrazek As small_picture_item

        ' odstraňujeme fotky
        For Each obrazek In Seznam
            seznam_fotek.Controls.Remove(obrazek)
            ' ArrayList.Remove drops only the first equal path, which is enough while each path
            ' appears once.
            vybrane_soubory.Remove(obrazek.Filename)
        Next
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
        PovolitOdebrani()
    End Sub

    ''' <summary>
    ''' Adds photos picked in a multi-select file dialog; a path already in vybrane_soubory is
    ''' skipped, so a file is listed once.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim ofd As New OpenFileDialog
        Dim obrazek As small_picture_item = Nothing
        Dim soubor As String

        With ofd
            .Multiselect = True
            .Filter = MDXML.Get_MessagesByID(2, "")
            If Not .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        Cursor.Current = Cursors.WaitCursor
        With LoadingCircle1
            .Visible = True
            .Active = True
        End With

        For Each soubor In ofd.FileNames
            If Not vybrane_soubory.Contains(soubor) Then
                Cursor.Current = Cursors.WaitCursor
                obrazek = New small_picture_item(soubor)
                AddHandler obrazek.CheckBox1.CheckedChanged, New System.EventHandler(AddressOf PovolitOdebrani)
                vybrane_soubory.Add(soubor)
                seznam_fotek.Controls.Add(obrazek)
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

    Private Sub GlassButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option2_btn.Click, option1_btn.Click
        SelectedButton(CType(sender, Glass.GlassButton))
    End Sub

    ''' <summary>
    ''' Sets the images and texts of the two option buttons on page 4 for the chosen mode, matching
    ''' how SelectedButton maps option1_btn and option2_btn for that mode.
    ''' </summary>
    Private Sub WizardPage4_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage4.ShowFromNext
        If Rezim = MujRezim.Export Then
            option1_btn.Image = My.Resources.Txt_64
            option2_btn.Image = My.Resources.Xml_64
            Label5.Text = MDXML.Get_MessagesByID(195, "")
            Label6.Text = MDXML.Get_MessagesByID(196, "")
            Label9.Text = MDXML.Get_MessagesByID(193, "")
            Label10.Text = MDXML.Get_MessagesByID(194, "")
        Else
            option1_btn.Image = My.Resources.import_restore
            option2_btn.Image = My.Resources.import_distribution
            Label5.Text = MDXML.Get_MessagesByID(197, "")
            Label6.Text = MDXML.Get_MessagesByID(198, "")
            Label9.Text = MDXML.Get_MessagesByID(199, "")
            Label10.Text = MDXML.Get_MessagesByID(200, "")
        End If
    End Sub

    Private Sub WizardPage6_ShowFromNext(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardPage6.ShowFromNext

    End Sub

    ''' <summary>
    ''' Picks the path for page 5: a save dialog with a TXT or XML filter for the two exports, and
    ''' an open dialog with the XML filter for both imports. A confirmed dialog writes TextBox1,
    ''' which raises TextChanged.
    ''' </summary>
    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        Dim sfd As New SaveFileDialog
        Dim ofd As New OpenFileDialog

        With sfd
            .AddExtension = True
        End With
        With ofd
            .AddExtension = True
            .DefaultExt = ".xml"
            .Filter = MDXML.Get_MessagesByID(48, "")
        End With
        Select Case MojeOption
            Case MyOptions.ExportTXT
                With sfd
                    .DefaultExt = ".txt"
                    .Filter = MDXML.Get_MessagesByID(54, "")
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = .FileName
                End With
            Case MyOptions.ExportXML
                With sfd
                    .DefaultExt = ".xml"
                    .Filter = MDXML.Get_MessagesByID(48, "")
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = .FileName
                End With
            Case MyOptions.ImportAllFiles, MyOptions.ImportOne
                With ofd
                    If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then TextBox1.Text = .FileName
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Keeps ExportImportSoubor in step with the text box. For import, an existing path is parsed
    ''' at once, so the header info and XML entries are ready before page 6 and step 7.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ExportImportSoubor = TextBox1.Text
        Wizard1.NextEnabled = Not ExportImportSoubor.Equals("")
        If Rezim = MujRezim.Import AndAlso File.Exists(ExportImportSoubor) Then
            OpenXML()
            If Not import_XML_is_OK Then Exit Sub
            ' Message 207 is formatted with the version, the number of file entries and the export
            ' date taken from the header.
            descr.Text = String.Format(MDXML.Get_MessagesByID(207, ""), verze_v_XML, soubory_v_XML.Count, export_dne)
            ComboBox1.Items.Clear()
            ' Hashtable keys come in no defined order, so the combo box order can differ from the
            ' order in the XML.
            For Each str As String In soubory_v_XML.Keys
                ComboBox1.Items.Add(str)
            Next
            ' Selecting the first entry gives DoImportOne a source entry even if the user never
            ' touches the combo box.
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the page 6 tree: 'main_node' gets the mode, option and path; 'files_node' gets the
    ''' files that will be touched; for import, an 'xml_node' gets the XML entries. The first two
    ''' nodes are looked up by key and must already exist in tree_summary.
    ''' </summary>
    Private Sub BuildSummary()
        Dim node_tmp As TreeNode = Nothing
        Dim edit_d As wizard_edit_datebox = Nothing
        Dim edit_txt As wizard_edit_textbox = Nothing
        Dim str As String = ""
        Dim row As MDXMLclass.metadataRow = Nothing

        node_tmp = tree_summary.Nodes("main_node")
        node_tmp.Text = MDXML.Get_MessagesByID(205, "")
        node_tmp.Nodes.Clear()
        If Rezim = MujRezim.Export Then
            node_tmp.Nodes.Add(String.Format("{0}: {1}", MDXML.Get_MessagesByID(204, ""), MDXML.Get_MessagesByID(181, "")))
        Else
            node_tmp.Nodes.Add(String.Format("{0}: {1}", MDXML.Get_MessagesByID(204, ""), MDXML.Get_MessagesByID(182, "")))
        End If
        Select Case MojeOption
            Case MyOptions.ExportTXT : node_tmp.Nodes.Add(MDXML.Get_MessagesByID(195, ""))
            Case MyOptions.ExportXML : node_tmp.Nodes.Add(MDXML.Get_MessagesByID(196, ""))
            Case MyOptions.ImportAllFiles : node_tmp.Nodes.Add(MDXML.Get_MessagesByID(197, ""))
            Case MyOptions.ImportOne : node_tmp.Nodes.Add(MDXML.Get_MessagesByID(198, ""))
        End Select
        node_tmp.Nodes.Add(MDXML.Get_MessagesByID(105, "") & ": " & ExportImportSoubor)
        node_tmp.Expand()

        node_tmp = tree_summary.Nodes("files_node")
        node_tmp.Nodes.Clear()
        ' Importing every entry writes to the paths stored in the XML, so those paths are listed
        ' instead of the page 3 list.
        If Rezim = MujRezim.Import And MojeOption = MyOptions.ImportAllFiles Then
            node_tmp.Text = String.Format(MDXML.Get_MessagesByID(136, ""), soubory_v_XML.Count)
            For Each str In soubory_v_XML.Keys
                node_tmp.Nodes.Add(str)
            Next
        Else
            node_tmp.Text = String.Format(MDXML.Get_MessagesByID(136, ""), vybrane_soubory.Count)
            For Each str In vybrane_soubory
                node_tmp.Nodes.Add(str)
            Next
        End If
        node_tmp.Collapse()

        ' prídám podstrom o XML datech
        If tree_summary.Nodes.ContainsKey("xml_node") Then tree_summary.Nodes.RemoveByKey("xml_node")
        ' Any earlier xml_node is removed just above and recreated here, so repeated visits to
        ' page 6 leave a single copy.
        If Rezim = MujRezim.Import Then
            node_tmp = New TreeNode(String.Format("XML data ({0} {1})", soubory_v_XML.Count, MDXML.Get_MessagesByID(209, "")))
            node_tmp.Name = "xml_node"
            tree_summary.Nodes.Add(node_tmp)
            node_tmp.Nodes.Clear()
            For Each filename As String In soubory_v_XML.Keys
                node_tmp.Nodes.Add(filename)
            Next
            node_tmp.Collapse()
        End If

        If Rezim = MujRezim.Import Then
            descr.Text = MDXML.Get_MessagesByID(241, "")
        End If

    End Sub

    ''' <summary>
    ''' Parses ExportImportSoubor into soubory_v_XML. The root element name comes from
    ''' My.Settings.XML_export_root_title, the same setting DoExportXML writes; each child of the
    ''' root is one file element, and its children are Tag elements. Next is enabled only if the
    ''' whole document reads without an exception.
    ''' </summary>
    Private Sub OpenXML()
        Dim xnod_root As XmlNode = Nothing
        Dim xnod_file As XmlNode = Nothing
        Dim xnod_tag As XmlNode = Nothing
        Dim MD_row As New EXIFeditor.Metadata.MD_row
        Dim seznam_tagu As ArrayList = Nothing

        soubory_v_XML = New Hashtable
        import_XML_is_OK = False
        Try
            xdoc = New XmlDocument()
            xdoc.Load(ExportImportSoubor)
            xnod_root = xdoc.SelectSingleNode(My.Settings.XML_export_root_title)
            ' A document whose root has another name is rejected with message 49, and xdoc is
            ' dropped.
            If xnod_root Is Nothing Then
                descr.Text = MDXML.Get_MessagesByID(49, "")
                Wizard1.NextEnabled = False
                xdoc = Nothing
                Exit Sub
            End If
            ' načítám hlavičku XML  (verze a datum exportu)
            GetXMLHeaderData()
            ' When the header cannot be read, verze_v_XML is 0 and no file entries are read.
            If verze_v_XML = 0 Then Wizard1.NextEnabled = False : Exit Sub
            soubory_v_XML.Clear()
            For Each xnod_file In xnod_root.ChildNodes
                seznam_tagu = New ArrayList
                For Each xnod_tag In xnod_file.ChildNodes
                    Try
                        MD_row = New EXIFeditor.Metadata.MD_row
                        ' A Tag element missing any of the five attributes throws here and is
                        ' skipped by the inner catch, so a file entry can end up with fewer rows,
                        ' or none.
                        MD_row.Tag = xnod_tag.Attributes("ID").Value.ToString
                        MD_row.TagClass = xnod_tag.Attributes("Class").Value.ToString
                        MD_row.Name = xnod_tag.Attributes("Name").Value.ToString
                        MD_row.Type = xnod_tag.Attributes("Type").Value.ToString
                        MD_row.ValueNew = xnod_tag.Attributes("Value").Value.ToString
                        seznam_tagu.Add(MD_row)
                    Catch ex As Exception
                    End Try
                Next
                ' A file element without a filename attribute, or a filename that appears twice,
                ' throws here. The outer catch then shows the exception message and disables Next.
                soubory_v_XML.Add(xnod_file.Attributes("filename").Value, seznam_tagu)
            Next
            import_XML_is_OK = True
            Wizard1.NextEnabled = True
        Catch ex As Exception
            descr.Text = ex.Message
            Wizard1.NextEnabled = False
            import_XML_is_OK = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads version and ExportDate from the root's attributes. verze_v_XML is zeroed first, so a
    ''' missing or non-numeric version leaves 0; when the version parses but ExportDate is missing,
    ''' the version stays set and export_dne keeps its previous value.
    ''' </summary>
    Private Sub GetXMLHeaderData()
        Dim DataOK As Integer = 0
        Dim xnod_root As XmlNode = Nothing

        verze_v_XML = 0
        Try
            xnod_root = xdoc.SelectSingleNode(My.Settings.XML_export_root_title)
            verze_v_XML = CInt(xnod_root.Attributes("version").Value)
            export_dne = xnod_root.Attributes("ExportDate").Value
        Catch ex As Exception
            descr.Text = MDXML.Get_MessagesByID(59, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose which rows of the XML entry selected in ComboBox1 are imported. All
    ''' rows start checked; on OK the checked MD_row objects replace vybrane_tagy, and cancelling
    ''' keeps the earlier selection.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Dim tld As New TagListForm
        Dim MD As New EXIFeditor.Metadata.MD_row
        Dim item As ComboboxItem_ex = Nothing
        Dim idx As Integer = 0

        tld.CheckedListBox1.Items.Clear()
        tld.CheckedListBox1.DisplayMember = "text"
        For Each MD In soubory_v_XML(ComboBox1.Text)
            ' Each row is shown as class, name and quoted value: class A, name B and value 1 give
            ' "A.B = '1'". The row itself travels in Tag so it can be recovered after the dialog
            ' closes.
            item = New ComboboxItem_ex(String.Format("{0}.{1} = '{2}'", MD.TagClass, MD.Name, MD.ValueNew), CStr(MD.ID))
            item.Tag = MD
            tld.CheckedListBox1.Items.Add(item)
            idx = tld.CheckedListBox1.Items.Count - 1
            tld.CheckedListBox1.SetItemChecked(idx, True)
        Next
        If Not tld.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
        vybrane_tagy = New ArrayList
        For Each item In tld.CheckedListBox1.CheckedItems
            MD = CType(item.Tag, EXIFeditor.Metadata.MD_row)
            vybrane_tagy.Add(MD)
        Next
    End Sub

    ''' <summary>
    ''' Writes one text block per photo: a header line with the product name, two fixed lines, one
    ''' line per readable tag as Class;Name;Type;value, then a closing line and a blank line. The
    ''' target file is overwritten and written in Encoding.Default.
    ''' </summary>
    Private Sub DoExportTXT()
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim MD_hash As New Hashtable
        Dim operace As String = ""
        Dim sw As StreamWriter
        Dim EXIF_tag As EXIFeditor.Metadata.MD_row
        Dim citac_OK As Integer
        Dim citac_Error As Integer

        sw = New StreamWriter(ExportImportSoubor, False, System.Text.Encoding.Default)
        citac_OK = 0
        citac_Error = 0
        For Each fotka As String In vybrane_soubory
            Try
                MD = New EXIFeditor.Metadata(fotka)
                MD.ReadAllMetadata()
                MD_hash = MD.y
                ' Counters are reset per photo, so each result node shows that photo's own counts:
                ' 10 tags with 2 unreadable values give 8 written and 2 skipped.
                citac_OK = 0
                citac_Error = 0
                sw.WriteLine(MDXML.Get_MessagesByID(214, ""), Application.ProductName)
                sw.WriteLine(MDXML.Get_MessagesByID(10, ""))
                sw.WriteLine(MDXML.Get_MessagesByID(12, ""))
                For Each EXIF_tag In MD_hash.Values
                    operace = EXIFeditor.Metadata.GetStringValue(EXIF_tag)
                    ' A tag whose value cannot be turned into a string is counted and left out of
                    ' the file.
                    If operace Is Nothing Then
                        citac_Error += 1
                    Else
                        citac_OK += 1
                        sw.WriteLine(EXIF_tag.TagClass & ";" & EXIF_tag.Name & ";" & EXIF_tag.Type & ";" & operace)
                    End If
                Next

                sw.WriteLine(MDXML.Get_MessagesByID(11, ""))
                sw.WriteLine()
                MD = Nothing
                MD_hash = Nothing
                ZobrazVysledek(fotka, citac_OK, citac_Error)
            Catch ex As Exception
                ' The failed photo gets an error node, and the loop goes on with the next photo.
                ZobrazVysledek(fotka, ex.Message)
            End Try
        Next
        sw.Close()
    End Sub

    ''' <summary>
    ''' Writes the XML that OpenXML reads back: a root element named by
    ''' My.Settings.XML_export_root_title with version and ExportDate attributes, one file element
    ''' per photo holding its path, and one Tag element per tag with ID, Class, Name, Type and
    ''' Value. Renaming any of these here breaks importing files written by this method.
    ''' </summary>
    Private Sub DoExportXML()
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim MD_hash As Hashtable
        Dim EXIF_tag As New EXIFeditor.Metadata.MD_row
        Dim xmlWriter As XmlTextWriter = Nothing

        Try
            xmlWriter = New XmlTextWriter(ExportImportSoubor, Encoding.UTF8)
            With xmlWriter
                .Formatting = Formatting.Indented
                .Indentation = 4
                .WriteStartDocument()
                .WriteComment(String.Format(MDXML.Get_MessagesByID(214, ""), Application.ProductName))
                .WriteStartElement(My.Settings.XML_export_root_title)
                .WriteAttributeString("version", My.Settings.XML_export_version)
                .WriteAttributeString("ExportDate", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                For Each fotka As String In vybrane_soubory
                    MD = New EXIFeditor.Metadata(fotka)
                    EXIF_tag = New EXIFeditor.Metadata.MD_row
                    MD_hash = New Hashtable
                    ' When a photo's metadata cannot be read, the exception comes before its file
                    ' element is started, so that photo is left out of the XML and the export
                    ' continues.
                    Try
                        MD.ReadAllMetadata()
                        MD_hash = MD.y
                        With xmlWriter
                            .WriteStartElement("file")
                            .WriteAttributeString("filename", fotka)
                            For Each EXIF_tag In MD_hash.Values
                                .WriteStartElement("Tag")
                                .WriteAttributeString("ID", EXIF_tag.Tag)
                                .WriteAttributeString("Class", EXIF_tag.TagClass)
                                .WriteAttributeString("Name", EXIF_tag.Name)
                                .WriteAttributeString("Type", EXIF_tag.Type)
                                .WriteAttributeString("Value", EXIFeditor.Metadata.GetStringValue(EXIF_tag))
                                .WriteEndElement()
                            Next
                            .WriteEndElement()
                        End With
                    Catch ex As Exception
                        ' nemam data

                    End Try
                Next
                ' The root element and the document are closed only after the loop, once every
                ' photo has been handled.
                .WriteEndElement()
                .WriteEndDocument()
                .Flush()
                .Close()
            End With
        Catch ex As Exception
            ' Only a failure of the whole export gets a result node; successfully exported photos
            ' add none in this method.
            ZobrazVysledek(ExportImportSoubor, ex.Message)
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes each XML entry back to the photo at the path stored in the XML, so metadata is
    ''' restored to the files the export was made from; each file's write log appears under its own
    ''' node.
    ''' </summary>
    Private Sub DoImportAll()
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim import_tag As New EXIFeditor.Metadata.MD_row
        Dim PopisZmen As EXIFeditor.PopisZmen = Nothing
        Dim TagsUE As New ArrayList
        Dim resultTag As New ArrayList

        Try
            For Each souborQ As String In soubory_v_XML.Keys
                Try
                    MD = New EXIFeditor.Metadata(souborQ)
                    MD.ReadAllMetadata()
                    TagsUE = New ArrayList
                    ' pozor: pokud importuji jmeno autora pomoci EFixu, musi byt v importovaném souboru uvedeny
                    ' i data o top hierarchii ... jinak se nejmeno importovat nepodari
                    For Each import_tag In soubory_v_XML(souborQ)
                        ' Tags of type UNDEFINED, in any letter case, are not written.
                        If Not import_tag.Type.ToUpper = "UNDEFINED" Then
                            PopisZmen = New EXIFeditor.PopisZmen(CStr(import_tag.ID), import_tag.TagClass & "." & import_tag.Name, import_tag.Type, Nothing, import_tag.ValueNew, Nothing)
                            TagsUE.Add(PopisZmen)
                        End If
                    Next
                    ' TagsUE holds one PopisZmen per tag to write; the returned ArrayList holds
                    ' the log entries that ZobrazVysledek lists under the file.
                    resultTag = MD.ZapsatBezRekomprese(TagsUE, True, "", "", System.Windows.Media.Imaging.TiffCompressOption.None)
                    ZobrazVysledek(souborQ, resultTag)
                Catch ex As Exception
                    ZobrazVysledek(souborQ, ex.Message)
                End Try
            Next
            ' An exception on one file is shown in its node, and the remaining files are still
            ' written.
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the rows of one XML entry to every photo on page 3: the rows chosen in the tag
    ''' dialog if it was confirmed, otherwise all rows of the entry selected in ComboBox1. An entry
    ''' with 12 rows, 3 of them UNDEFINED, and 5 photos gives 5 writes of 9 changes each.
    ''' </summary>
    Private Sub DoImportOne()
        Dim MD As EXIFeditor.Metadata = Nothing
        Dim import_tag As New EXIFeditor.Metadata.MD_row
        Dim PopisZmen As EXIFeditor.PopisZmen = Nothing
        Dim TagsUE As New ArrayList
        Dim resultTag As New ArrayList
        Dim tagList As New ArrayList

        Try
            If vybrane_tagy Is Nothing Then
                ' AddRange copies the rows into tagList. When no entry matches ComboBox1.Text, the
                ' lookup gives Nothing, AddRange throws, and the outer catch ends the method
                ' before any photo is written.
                tagList.AddRange(soubory_v_XML(ComboBox1.Text))
            Else
                tagList = vybrane_tagy
            End If
            For Each f_soubor As String In vybrane_soubory
                Try
                    MD = New EXIFeditor.Metadata(f_soubor)
                    MD.ReadAllMetadata()
                    TagsUE = New ArrayList
                    For Each import_tag In tagList
                        If Not import_tag.Type.ToUpper = "UNDEFINED" Then
                            PopisZmen = New EXIFeditor.PopisZmen(CStr(import_tag.ID), import_tag.TagClass & "." & import_tag.Name, import_tag.Type, Nothing, import_tag.ValueNew, Nothing)
                            TagsUE.Add(PopisZmen)
                        End If
                    Next
                    resultTag = MD.ZapsatBezRekomprese(TagsUE, True, "", "", System.Windows.Media.Imaging.TiffCompressOption.None)
                    ZobrazVysledek(f_soubor, resultTag)
                Catch ex As Exception
                    ZobrazVysledek(f_soubor, ex.Message)
                End Try
            Next
            ' An exception on one file is shown in its node, and later files are still written.
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' TXT export result for one photo: the file node gets image 0, plus two children holding the
    ''' written and skipped counts.
    ''' </summary>
    Private Sub ZobrazVysledek(ByVal SourceFileName As String, ByVal provedeno As Integer, ByVal preskoceno As Integer)
        Dim Node_filename As TreeNode = Nothing
        Dim Node_res As TreeNode = Nothing

        Node_filename = tn_root.Nodes.Add(SourceFileName)
        Node_filename.ImageIndex = 0
        Node_filename.SelectedImageIndex = 0
        With Node_filename
            Node_res = .Nodes.Add(String.Format(MDXML.Get_MessagesByID(212, ""), provedeno))
            Node_res.ImageIndex = 1
            Node_res.SelectedImageIndex = 1
            Node_res = .Nodes.Add(String.Format(MDXML.Get_MessagesByID(213, ""), preskoceno))
            Node_res.ImageIndex = 1
            Node_res.SelectedImageIndex = 1
        End With
    End Sub

    ''' <summary>
    ''' Failure for one file: the node gets image 2, plus one child holding the exception message.
    ''' </summary>
    Private Sub ZobrazVysledek(ByVal SourceFileName As String, ByVal chyba As String)
        Dim Node_filename As TreeNode = Nothing
        Dim Node_res As TreeNode = Nothing

        Node_filename = tn_root.Nodes.Add(SourceFileName)
        Node_filename.ImageIndex = 2
        Node_filename.SelectedImageIndex = 2
        Node_res = Node_filename.Nodes.Add(chyba)
        Node_res.ImageIndex = 1
        Node_res.SelectedImageIndex = 1
    End Sub

    ''' <summary>
    ''' Import log for one file: one child per log entry, formatted as operation = 'result'. Only
    ''' the exact result "OK" gets image 0; any other result gets image 2.
    ''' </summary>
    Private Sub ZobrazVysledek(ByVal SourceFileName As String, ByVal ImportLog As ArrayList)
        Dim Node_filename As TreeNode = Nothing
        Dim Node_LOG As TreeNode = Nothing
        Dim log As EXIFeditor.Metadata.Log

        Node_filename = tn_root.Nodes.Add(SourceFileName)
        Node_filename.ImageIndex = 1
        Node_filename.SelectedImageIndex = 1
        For Each log In ImportLog
            Node_LOG = Node_filename.Nodes.Add(String.Format("{0} = '{1}'", log.operace, log.vysledek))
            If log.vysledek = "OK" Then
                Node_LOG.ImageIndex = 0
                Node_LOG.SelectedImageIndex = 0
            Else
                Node_LOG.ImageIndex = 2
                Node_LOG.SelectedImageIndex = 2
            End If
        Next
    End Sub

End Class
