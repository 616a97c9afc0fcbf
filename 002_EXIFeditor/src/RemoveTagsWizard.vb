' Runs a step-by-step wizard that either strips metadata from chosen photos or exports their
' embedded thumbnails, writing the results into a target folder. The Rezim setter fixes the mode's
' window title, per-page header messages and intro text. Page navigation moves stepIndex, and
' UpdateTitle does each step's work: it loads the photo list, defaults the target folder, checks
' for TIFF input, loads the tag table, builds the summary and finally calls DoJob. DoJob hands
' every file to SavePicture, which picks a decoder and encoder, builds the output name and then
' exports a thumbnail, calls RemoveSelectedTags or RemoveAllExcept, or re-encodes all frames. The
' tag table mdt is shared by the exceptions grid, the saved presets in
' My.Settings.MyPrefferedTagList, the summary and both tag-removal functions.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Media.Imaging

Public Class RemoveTagsWizard
    ''' <summary>
    ''' Mode values start at 1, so an unset MujRezim field (0) matches neither Select Case branch in
    ''' the Rezim setter or in BuildSummary.
    ''' </summary>
    Public Enum MujRezim
        RemoveMetadata = 1
        ExportThumbs = 2
    End Enum
    Private Const TitulekOkna As String = "MetaEditor wizard"
    ''' <summary>
    ''' Points at whichever page-message array the Rezim setter chose. It stays Nothing until that
    ''' setter runs, so Rezim must be assigned before the form loads, or UpdateTitle fails when it
    ''' indexes this array.
    ''' </summary>
    Private StepsMsgs() As Integer = Nothing
    ''' <summary>
    ''' One message ID per wizard page, in page order, indexed by stepIndex - 1. Each message must
    ''' hold "title|description". The window title is maintitle and message 153 ("Step {0} of {1}").
    ''' </summary>
    Private StepsMsgsRemoveMetadata() As Integer = {217, 218, 219, 220, 221, 222, 223}
    ''' <summary>
    ''' Thumbnail-export page messages, laid out the same way as the removal list above: one
    ''' "title|description" message per page, indexed by stepIndex - 1.
    ''' </summary>
    Private StepsMsgsExportThumbs() As Integer = {226, 227, 228, 229, 230, 231, 232}
    ''' <summary>
    ''' Only the Rezim setter fills maintitle, StepsMsgs and the intro text, so this default value
    ''' alone leaves all three unset.
    ''' </summary>
    Private mRezim As MujRezim = MujRezim.ExportThumbs
    ''' <summary>
    ''' The setter loads the mode's title message (224 or 225), its page-message array and its intro
    ''' text (216 or 233). BuildSummary later reuses messages 224 and 225 for the action line.
    ''' </summary>
    Public Property Rezim() As MujRezim
        Get
            Return mRezim
        End Get
        Set(ByVal value As MujRezim)
            mRezim = value
            Select Case mRezim
                Case MujRezim.ExportThumbs
                    maintitle = MDXML.Get_MessagesByID(225, "")
                    StepsMsgs = StepsMsgsExportThumbs
                    InfoPage1.PageText = MDXML.Get_MessagesByID(233, "")
                Case MujRezim.RemoveMetadata
                    maintitle = MDXML.Get_MessagesByID(224, "")
                    StepsMsgs = StepsMsgsRemoveMetadata
                    InfoPage1.PageText = MDXML.Get_MessagesByID(216, "")
            End Select
        End Set
    End Property
    ''' <summary>
    ''' One-based number of the wizard page being shown. PosunVpred and PosunVzad change it, and
    ''' UpdateTitle branches on it.
    ''' </summary>
    Private stepIndex As Integer = 1
    ''' <summary>
    ''' Full paths of the files to process. They are kept in step with the small_picture_item
    ''' controls in seznam_fotek, and both are added and removed together. The list drives the Next
    ''' button on the file page and is the work list for DoJob.
    ''' </summary>
    Private vybrane_soubory As New ArrayList
    ''' <summary>
    ''' Keeps page 2 from loading funkce.SeznamFotek again when the user goes back and forward,
    ''' which would otherwise add duplicate thumbnails.
    ''' </summary>
    Private PrvniNacteniFotekProbehlo As Boolean = False
    ''' <summary>
    ''' Set on step 4 when any chosen file has a TIFF extension. PovolitTIFFcompression reads it to
    ''' decide whether to show the TIFF compression options.
    ''' </summary>
    Private TiffNaVystupu As Boolean = False
    ''' <summary>
    ''' Items for the output-type combo. SavePicture and PovolitTIFFcompression match the lowercased
    ''' combo text ("jpeg", "tiff", ...), so these names must stay in step with those checks.
    ''' </summary>
    Private TypySouboru() As String = {"JPEG", "TIFF", "PNG", "BMP", "GIF"}
    ''' <summary>
    ''' Tag table for the exceptions page. Its rows carry a "selected" flag edited through dgv2.
    ''' UpdateTitle loads it only once, and only in RemoveMetadata mode.
    ''' </summary>
    Private mdt As MDXMLclass.metadataDataTable = Nothing
    Private maintitle As String = ""
    ''' <summary>
    ''' NoChange (0) means "keep the encoder that matches the source extension". Every other value
    ''' forces that encoder and that extension.
    ''' </summary>
    Enum FileType
        NoChange = 0
        JPEG = 1
        TIFF = 2
        PNG = 3
        BMP = 4
        GIF = 5
    End Enum
    ''' <summary>
    ''' Recomputed at the start of every SavePicture call from CheckBox1 and FlatComboBox1.
    ''' GetNewFilename and RemoveAllExcept read it during that same call.
    ''' </summary>
    Private mForceFileType As FileType = FileType.NoChange
    ''' <summary>
    ''' DataView RowFilter built by SearchBox1_Hledej. LoadMetaData reapplies it every time the
    ''' table is loaded.
    ''' </summary>
    Private AktualniFiltr As String = ""
    ''' <summary>
    ''' Formats the first page title from maintitle, which the Rezim setter must already have
    ''' filled. It shows the step-1 header, wires navigation, fills the type combo and loads the
    ''' saved tag presets.
    ''' </summary>
    Private Sub RemoveTagsWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InfoPage1.PageTitle = String.Format(MDXML.Get_MessagesByID(215, ""), maintitle.ToLower)
        UpdateTitle()
        ' Every page, forward or back, reports to the same two handlers, so stepIndex tracks the
        ' page no matter which page is entered.
        AddHandler wp_uvod.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_soubory.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_cilovy_adresar.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_predvolby.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_exceptions.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_zpracovani.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_summary.ShowFromNext, AddressOf PosunVpred
        AddHandler wp_uvod.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_soubory.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_cilovy_adresar.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_predvolby.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_exceptions.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_zpracovani.ShowFromBack, AddressOf PosunVzad
        AddHandler wp_summary.ShowFromBack, AddressOf PosunVzad
        FlatComboBox1.Items.AddRange(TypySouboru)
        GetMyTagsList()
    End Sub
    ''' <summary>
    ''' In ExportThumbs mode, step 5 has nothing to do, because tag exceptions apply only to
    ''' metadata removal. Arriving there calls Wizard1.Next() to move on past it.
    ''' </summary>
    Private Sub PosunVpred(ByVal sender As System.Object, ByVal e As System.EventArgs)
        stepIndex += 1
        If mRezim = MujRezim.ExportThumbs And stepIndex = 5 Then Wizard1.Next()
        UpdateTitle()
    End Sub
    ''' <summary>
    ''' Mirrors PosunVpred: coming back into step 5 in ExportThumbs mode steps back once more, so
    ''' the user never stops on that page.
    ''' </summary>
    Private Sub PosunVzad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        stepIndex -= 1
        If mRezim = MujRezim.ExportThumbs And stepIndex = 5 Then Wizard1.Back()
        UpdateTitle()
    End Sub
    ''' <summary>
    ''' Builds the window title and header from the mode's message array. It then performs the entry
    ''' action for the new step, so code that moves stepIndex must call this afterwards.
    ''' </summary>
    Private Sub UpdateTitle()
        Dim CurrentPage As Control = Nothing
        ' For example, at stepIndex 3 with seven pages, message 153 ("Step {0} of {1}") becomes
        ' "Step 3 of 7" after the mode title and a dash.
        Me.Text = maintitle & " - " & String.Format(MDXML.Get_MessagesByID(153, ""), stepIndex, Wizard1.Pages.Count)
        ' In RemoveMetadata mode step 3 reads StepsMsgs(2) = 219. Its text before "|" becomes the
        ' header title and the text after it the description. A message without "|" makes
        ' Split(...)(1) throw.
        Header1.Title = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1), "").Split("|")(0)
        Header1.Description = MDXML.Get_MessagesByID(StepsMsgs(stepIndex - 1), "").Split("|")(1)

        Select Case stepIndex
            Case 2
                'výběr fotek
                If Not PrvniNacteniFotekProbehlo Then
                    With LoadingCircle1
                        .Visible = True
                        .Active = True
                    End With
                    Dim item As small_picture_item = Nothing
                    ' Each thumbnail's checkbox is wired to PovolitOdebrani so the "remove
                    ' checked" link follows the selection. DoEvents lets the spinner and list
                    ' repaint while files load.
                    For Each fn As String In funkce.SeznamFotek
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        item = New small_picture_item(fn)
                        AddHandler item.CheckBox1.CheckedChanged, AddressOf PovolitOdebrani
                        Me.vybrane_soubory.Add(fn)
                        seznam_fotek.Controls.Add(item)
                        My.Application.DoEvents()
                    Next
                    Me.PrvniNacteniFotekProbehlo = True
                End If
                ' Runs even when the list was already loaded, so the spinner and wait cursor are
                ' always cleared on this page.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                With LoadingCircle1
                    .Visible = False
                    .Active = False
                End With
                ' Next stays disabled while no file is chosen. Step 3 depends on this, because it
                ' reads vybrane_soubory(0).
                Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
            Case 3
                'kam
                If TextBox1.Text = "" Then TextBox1.Text = Path.GetDirectoryName(vybrane_soubory(0))
                ' Next requires an existing folder. TextBox1_TextChanged keeps this current while
                ' the user types.
                Wizard1.NextEnabled = Directory.Exists(TextBox1.Text)
            Case 4
                descr.Text = ""
                ' Re-checked on every visit because the file list may have changed on step 2.
                TiffNaVystupu = isThereTIFF(Me.vybrane_soubory)
                PovolitTIFFcompression()
            Case 5
                ' The table is fetched only on the first visit in removal mode. Later visits keep
                ' the user's selected flags.
                If mdt Is Nothing And Rezim = MujRezim.RemoveMetadata Then
                    LoadMetaData()
                End If
            Case 6
                'summary
                Me.BuildSummary()
                descr.Text = ""
            Case 7
                ' Entering the last page starts processing at once, with no further confirmation.
                Me.DoJob()
        End Select
    End Sub
    ''' <summary>
    ''' Reloads mdt from MDXML.GetMetadataDatatable, applies the current search filter, and rebinds
    ''' and restyles dgv2. The search box calls this again after each query.
    ''' </summary>
    Private Sub LoadMetaData()
        Me.mdt = MDXML.GetMetadataDatatable
        Me.mdt.DefaultView.RowFilter = Me.AktualniFiltr
        Me.UpravaVzhleduTabulky()
    End Sub
    ''' <summary>
    ''' Locks the descriptive columns so that only the "selected" checkbox column is editable, and
    ''' moves that column first. A failure in the column setup is swallowed, but the grid setup
    ''' below runs unguarded.
    ''' </summary>
    Private Sub UpravaVzhleduTabulky()
        Try
            With Me.mdt
                .Columns("TagName").ReadOnly = True
                .Columns("TagClass").ReadOnly = True
                .Columns("Tag").ReadOnly = True
                .Columns("ID").ReadOnly = True
                .Columns("selected").SetOrdinal(0)
            End With
        Catch ex As Exception

        End Try
        With Me.dgv2
            ' Binding to DefaultView, rather than the table, lets the RowFilter set in
            ' LoadMetaData take effect in the grid.
            .DataSource = mdt.DefaultView
            .Columns("ID").Visible = False
            .Columns("Tag").Visible = False
            .Columns("TagIFD").Visible = False
            .Columns("TagType").Visible = False
            .Columns("TagQueryPNG").Visible = False
            .Columns("TagTypeFormat").Visible = False
            .Columns("TagQueryJPG").Visible = False
            .Columns("TagQueryTIFF").Visible = False
            .Columns("TagDescription").Visible = False
            .Columns("selected").HeaderText = ""
        End With
    End Sub
    ''' <summary>
    ''' Binds the results grid to the job table and hides the ID, full-path and status columns,
    ''' leaving the icon, file name and result visible.
    ''' </summary>
    Private Sub UpravaVzhleduTabulky2(ByRef dt As results.resultsDataTable)
        With dgv
            .DataSource = dt
            .Columns("ID").Visible = False
            .Columns("filename_fullpath").Visible = False
            .Columns("status").Visible = False
            .Columns("icon").HeaderText = ""
        End With
    End Sub

    ''' <summary>
    ''' Shows the help message whose ID is stored in the hovered button's Tag.
    ''' </summary>
    Private Sub GlassButton1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZobrazNapoveduKTlacitku(sender)
    End Sub

    Private Sub GlassButton1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        descr.Text = ""
    End Sub

    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectedButton(CType(sender, Glass.GlassButton))
    End Sub
    ''' <summary>
    ''' Highlights the clicked button in orange and resets every other GlassButton on the current
    ''' page to white, matching them by Name. Any choice enables Next.
    ''' </summary>
    Private Sub SelectedButton(ByVal btn As Glass.GlassButton)
        Dim btn2 As Glass.GlassButton = Nothing
        For Each ctrl As Control In Wizard1.Page.Controls
            If TypeOf ctrl Is Glass.GlassButton Then
                btn2 = CType(ctrl, Glass.GlassButton)
                With btn2
                    If btn2.Name = btn.Name Then
                        .BackColor = Color.DarkOrange
                        .ShineColor = Color.Orange
                        .OuterBorderColor = Color.OrangeRed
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
        ' The button's Tag must convert to Integer. It is the message ID shown in descr.
        descr.Text = MDXML.Get_MessagesByID(CType(btn.Tag, Integer), "")
    End Sub
    ''' <summary>
    ''' Adds files picked in a multi-select dialog, using the filter text from message 2. A Cancel
    ''' result leaves the list unchanged.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Dim fd As New OpenFileDialog
        Dim ob As small_picture_item = Nothing
        With fd
            .Multiselect = True
            .Filter = MDXML.Get_MessagesByID(2, "")
            If Not .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
        End With
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        With LoadingCircle1
            .Visible = True
            .Active = True
        End With
        'zde zahajit načítání obrázků --------------
        For Each fn In fd.FileNames
            ' ArrayList.Contains compares the full path strings exactly, so a file that is already
            ' listed is skipped rather than shown twice.
            If Not Me.vybrane_soubory.Contains(fn) Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ob = New small_picture_item(fn)
                AddHandler ob.CheckBox1.CheckedChanged, AddressOf PovolitOdebrani
                Me.vybrane_soubory.Add(fn)
                seznam_fotek.Controls.Add(ob)
                My.Application.DoEvents()
            End If
        Next

        With LoadingCircle1
            .Visible = False
            .Active = False
        End With
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Enables the "remove checked" link only while at least one thumbnail is checked. VB relaxed
    ''' delegates let this parameterless method handle CheckedChanged.
    ''' </summary>
    Private Sub PovolitOdebrani()
        Dim pc As Integer = PocetZaskrtnutych()
        LinkLabel5.Enabled = Not pc.Equals(0)
    End Sub
    ''' <summary>
    ''' Counts checked thumbnails. Every control in seznam_fotek is cast to small_picture_item, so
    ''' any other control type throws. That exception is swallowed, and the count reached so far is
    ''' returned.
    ''' </summary>
    Private Function PocetZaskrtnutych() As Integer
        Dim pocet As Integer = 0

        Try
            For Each fp As small_picture_item In seznam_fotek.Controls
                If fp.CheckBox1.Checked Then
                    pocet += 1
                End If
            Next
        Catch ex As Exception

        End Try
        Return pocet
    End Function
    ''' <summary>
    ''' Asks for confirmation with the checked count formatted into message 159. It collects the
    ''' items first because removing from seznam_fotek.Controls while enumerating it would break the
    ''' loop.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Dim seznam As New ArrayList
        If MsgBox(String.Format(MDXML.Get_MessagesByID(159, ""), PocetZaskrtnutych), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        For Each fp As small_picture_item In seznam_fotek.Controls
            If fp.CheckBox1.Checked Then seznam.Add(fp)
        Next
        OdstranitFotkyZeSeznamu(seznam)
    End Sub
    ''' <summary>
    ''' Clears the whole list after confirming with message 171. It copies the controls first for
    ''' the same enumeration reason.
    ''' </summary>
    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Dim seznam As New ArrayList
        If MsgBox(MDXML.Get_MessagesByID(171, ""), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        For Each fp As small_picture_item In seznam_fotek.Controls
            seznam.Add(fp)
        Next
        OdstranitFotkyZeSeznamu(seznam)
    End Sub
    ''' <summary>
    ''' Removes each item's control and its path (matched by Filename), so both lists stay aligned.
    ''' It then re-evaluates the Next button and the remove link.
    ''' </summary>
    Private Sub OdstranitFotkyZeSeznamu(ByVal Seznam As ArrayList)
        For Each fp As small_picture_item In Seznam
            seznam_fotek.Controls.Remove(fp)
            Me.vybrane_soubory.Remove(fp.Filename)
        Next
        Wizard1.NextEnabled = Not vybrane_soubory.Count.Equals(0)
        PovolitOdebrani()
    End Sub
    ''' <summary>
    ''' Opens the folder browser at the current folder when that folder exists. Setting
    ''' TextBox1.Text then runs TextBox1_TextChanged, which updates Next.
    ''' </summary>
    Private Sub GlassButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        Dim fbd As New FolderBrowserDialog
        If Directory.Exists(TextBox1.Text) Then fbd.SelectedPath = TextBox1.Text
        If fbd.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        TextBox1.Text = fbd.SelectedPath
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Wizard1.NextEnabled = Directory.Exists(TextBox1.Text)
    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        PovolitTIFFcompression()
    End Sub
    ''' <summary>
    ''' The TIFF options show when TIFF input keeps its type, or when the output is forced to TIFF.
    ''' For example, JPEG inputs with CheckBox1 checked and "TIFF" chosen show them, while TIFF
    ''' inputs forced to "PNG" hide them.
    ''' </summary>
    Private Sub PovolitTIFFcompression()
        TiffCompression1.Visible = (TiffNaVystupu And Not CheckBox1.Checked) Or (FlatComboBox1.Text.ToString.Trim.ToLower.Equals("tiff") And CheckBox1.Checked)
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        LinkLabel1.Enabled = CheckBox2.Checked
    End Sub

    ''' <summary>
    ''' The type combo is usable only while "change file type" is ticked, and the TIFF options may
    ''' appear or vanish with it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        FlatComboBox1.Enabled = CheckBox1.Checked
        PovolitTIFFcompression()
    End Sub
    ''' <summary>
    ''' Edits the rename mask in FileRenameForm. Any dialog result other than Cancel copies the
    ''' edited mask back into TextBox2.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim formko As New FileRenameForm
        formko.Maska = TextBox2.Text
        If Not formko.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then TextBox2.Text = formko.Maska
    End Sub
    ''' <summary>
    ''' Returns True when any path ends in .tif or .tiff, ignoring case. An empty list returns
    ''' False.
    ''' </summary>
    Function isThereTIFF(ByVal SeznamSouboruProZapis As ArrayList) As Boolean
        Dim ext As String = ""
        Dim result As Boolean = False

        Try
            For Each s As String In SeznamSouboruProZapis
                ext = Path.GetExtension(s).ToLower
                If ext = ".tif" Or ext = ".tiff" Then result = True
            Next
        Catch ex As Exception

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Presets are stored in settings as "Name|id1,id2,...". Entries without "|" are not listed;
    ''' a preset of one tag, "Portrait|5", is.
    ''' </summary>
    Private Sub GetMyTagsList()
        Dim tr_text As String = ""
        Dim tr_data As String = ""
        Dim tr_combo As ComboboxItem_ex = Nothing

        FlatComboBox2.Items.Clear()
        FlatComboBox2.Text = ""

        For Each s As String In My.Settings.MyPrefferedTagList
            If s.Contains("|") Then
                ' For "Portrait|5,7" the combo shows "Portrait" and carries "5,7" as its data.
                ' Text after a second "|" is dropped.
                tr_text = s.Split("|")(0)
                tr_data = s.Split("|")(1)
                tr_combo = New ComboboxItem_ex(tr_text, tr_data)
                FlatComboBox2.Items.Add(tr_combo)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the tag IDs of every preset whose name matches Name, ignoring case and surrounding
    ''' spaces. For example, " portrait " against "Portrait|5,7" gives {5, 7}. An entry without "|"
    ''' or a non-numeric ID throws inside the Try, which stops the scan and returns what was
    ''' collected so far.
    ''' </summary>
    Private Function GetMyTagsByName(ByVal Name As String) As ArrayList
        Dim Result As New ArrayList
        Dim tr_text As String = ""
        Dim tr_data As String = ""
        Dim item As String

        Try
            For Each s As String In My.Settings.MyPrefferedTagList
                tr_text = s.Split("|")(0)
                tr_data = s.Split("|")(1)
                If tr_text.Trim.ToLower.Equals(Name.Trim.ToLower) Then
                    For Each item In tr_data.Split(",")
                        Result.Add(CInt(item.Trim))
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
        Return Result
    End Function
    ''' <summary>
    ''' The preset combo can be used only while CheckBox3 is ticked.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        FlatComboBox2.Enabled = CheckBox3.Checked
    End Sub

    ''' <summary>
    ''' Shows the clicked tag's description in descr. A click on the header row gives RowIndex -1,
    ''' which throws and is ignored.
    ''' </summary>
    Private Sub dgv2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv2.CellContentClick
        Try
            descr.Text = dgv2.Item("TagDescription", e.RowIndex).Value
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies the chosen preset. It clears every row's selected flag, then sets the flag on the
    ''' row whose ID matches each preset entry, using mdt.Select("ID=n"). The grid is unbound during
    ''' the edit so it does not refresh row by row.
    ''' </summary>
    Private Sub FlatComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectedIndexChanged
        Dim selectedtags As ArrayList = GetMyTagsByName(FlatComboBox2.Text)
        Dim rw As MDXMLclass.metadataRow = Nothing
        Dim rws() As MDXMLclass.metadataRow = Nothing
        Dim viewdt As New DataView(mdt)

        dgv2.SuspendLayout()
        dgv2.DataSource = Nothing

        'vynulovat všechny
        For Each rw In mdt.Rows
            rw.selected = False
        Next
        'označit vybrané
        For Each r As Integer In selectedtags
            rws = CType(mdt.Select(String.Format("ID={0}", r)), MDXMLclass.metadataRow())
            rw = rws(0)
            rw.selected = True
        Next
        dgv2.DataSource = viewdt
        ' UpravaVzhleduTabulky rebinds dgv2 to mdt.DefaultView and restores the column layout that
        ' the unbind discarded.
        UpravaVzhleduTabulky()
        dgv2.ResumeLayout()

        PictureBox2.Image = My.Resources.save_24_d
        PictureBox3.Image = My.Resources.delete_x_24
    End Sub
    ''' <summary>
    ''' Saves the current selection as a preset. For example, rows 3 and 8 selected under the name
    ''' "Portrait" give "Portrait|3,8", and no selection gives "Portrait|". The whole settings list
    ''' is rebuilt from a Hashtable, so a reused name overwrites its entry, and the stored order may
    ''' change.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim tagy As New ArrayList
        Dim s_tagy As String
        Dim tagname As String
        Dim seznam As New Hashtable
        Dim vstup As String

        tagname = FlatComboBox2.Text.Trim
        s_tagy = ""
        vstup = ""

        Try
            'načíst vybrané položky
            Dim rws() As MDXMLclass.metadataRow = mdt.Select("selected=true")
            Dim mdr As MDXMLclass.metadataRow
            For Each mdr In rws
                tagy.Add(mdr.ID)
            Next
            s_tagy = Join(tagy.ToArray, ",")
            'přidat do vstupu
            vstup = String.Format("{0}|{1}", tagname, s_tagy)
            'TagName1|1,2,3,4,5

            'nactu vsechny ulozene a nahazu do hashtab
            For Each s As String In My.Settings.MyPrefferedTagList
                ' Hashtable.Add throws on a name already present. Settings holding the same name
                ' twice end here, inside the Try, and nothing is saved.
                seznam.Add(s.Split("|")(0), s.Split("|")(1))
            Next
            'pridam vstup
            'check pokud existuje už tagname, přidám nebo obměním
            If seznam.ContainsKey(tagname) Then
                seznam(tagname) = s_tagy
            Else
                seznam.Add(tagname, s_tagy)
            End If

            'vymazu settings a nahraju pole
            My.Settings.MyPrefferedTagList.Clear()
            For Each polozka As DictionaryEntry In seznam
                My.Settings.MyPrefferedTagList.Add(String.Format("{0}|{1}", polozka.Key, polozka.Value))
            Next
            My.Settings.Save()
            'reload combobox
            GetMyTagsList()
        Catch ex As Exception

        End Try
        PictureBox2.Image = My.Resources.save_24_d
    End Sub

    ''' <summary>
    ''' One checkbox shows or hides every control used for tag exceptions, including the grid and
    ''' the search box.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        RadioButton1.Visible = CheckBox4.Checked
        RadioButton2.Visible = CheckBox4.Checked
        CheckBox3.Visible = CheckBox4.Checked
        CheckBox5.Visible = CheckBox4.Checked
        FlatComboBox2.Visible = CheckBox4.Checked
        PictureBox2.Visible = CheckBox4.Checked
        PictureBox3.Visible = CheckBox4.Checked
        dgv2.Visible = CheckBox4.Checked
        SearchBox1.Visible = CheckBox4.Checked
    End Sub
    ''' <summary>
    ''' Any edit to the preset name switches the save icon to the save_24_h image.
    ''' </summary>
    Private Sub FlatComboBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox2.TextChanged
        PictureBox2.Image = My.Resources.save_24_h
    End Sub

    ''' <summary>
    ''' Shows only the selected rows, or all rows, through a new DataView over mdt. That view does
    ''' not carry the search filter held in AktualniFiltr.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        Dim viewdt As New DataView(mdt)
        If CheckBox5.Checked Then
            viewdt.RowFilter = "selected=true"
        Else
            viewdt.RowFilter = ""
        End If

        dgv2.DataSource = viewdt
    End Sub

    ''' <summary>
    ''' Deletes the preset whose stored name equals the combo text exactly. If several entries
    ''' match, index ends on the last one, and only that entry is removed. Settings are saved even
    ''' when nothing matched.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Dim tagname As String = ""
        Dim vstup As String = ""
        Dim index As Integer = -1
        Dim pozice As Integer

        If FlatComboBox2.Text = "" Then Exit Sub
        Try
            'ziskat label
            tagname = Me.FlatComboBox2.Text
            'smazat tento label
            For pozice = 0 To My.Settings.MyPrefferedTagList.Count - 1
                vstup = My.Settings.MyPrefferedTagList(pozice)
                'TagName1|1;2;3;4;5
                If vstup.Split("|")(0) = tagname Then
                    index = pozice
                End If
            Next
            If index >= 0 Then My.Settings.MyPrefferedTagList.RemoveAt(index)
            My.Settings.Save()
            'reload combobox
            GetMyTagsList()
        Catch ex As Exception

        End Try
        PictureBox3.Image = My.Resources.delete_x_24_d
    End Sub
    ''' <summary>
    ''' Fills the summary tree under the designer nodes keyed files_node, action_node, dest_node,
    ''' options_node and exceptions_node. Each is cleared first, so revisiting step 6 does not
    ''' duplicate entries.
    ''' </summary>
    Private Sub BuildSummary()
        Dim item As TreeNode = Nothing
        tree_summary.Nodes("files_node").Nodes.Clear()
        For Each s As String In vybrane_soubory
            tree_summary.Nodes("files_node").Nodes.Add(s)
        Next
        tree_summary.Nodes("action_node").Nodes.Clear()
        Select Case Me.mRezim
            Case MujRezim.RemoveMetadata
                tree_summary.Nodes("action_node").Nodes.Add(MDXML.Get_MessagesByID(224, ""))
            Case MujRezim.ExportThumbs
                tree_summary.Nodes("action_node").Nodes.Add(MDXML.Get_MessagesByID(225, ""))
        End Select

        tree_summary.Nodes("dest_node").Nodes.Clear()
        tree_summary.Nodes("dest_node").Nodes.Add(TextBox1.Text)

        tree_summary.Nodes("options_node").Nodes.Clear()
        ' Options appear only when ticked, so an empty options node means no rename and no type
        ' change.
        If CheckBox2.Checked Then
            item = tree_summary.Nodes("options_node").Nodes.Add("Rename: " & CheckBox2.Checked.ToString)
            item.Nodes.Add("mask: " & TextBox2.Text)
        End If
        If CheckBox1.Checked Then
            item = tree_summary.Nodes("options_node").Nodes.Add("Change filetype: " & CheckBox1.Checked.ToString)
            item.Nodes.Add("filetype: " & FlatComboBox1.Text)
        End If
        tree_summary.Nodes("exceptions_node").Nodes.Clear()
        tree_summary.Nodes("exceptions_node").Nodes.Add("Exceptions: " & CheckBox4.Checked.ToString)
        If CheckBox4.Checked Then
            If RadioButton2.Checked Then
                item = tree_summary.Nodes("exceptions_node").Nodes.Add(RadioButton2.Text.ToLower)
            Else
                item = tree_summary.Nodes("exceptions_node").Nodes.Add(RadioButton1.Text.ToLower)
            End If
            ' Lists every row whose selected flag is set as "(ID) TagName", under the name of the
            ' chosen exception mode.
            Dim rws() As MDXMLclass.metadataRow = mdt.Select("selected=true")
            For Each rw As MDXMLclass.metadataRow In rws
                item.Nodes.Add(String.Format("({0}) {1}", rw.ID, rw.TagName))
            Next
        End If

        tree_summary.ExpandAll()
    End Sub
    ''' <summary>
    ''' Processes each chosen file in order and adds one result row per file. Back and Next stay
    ''' disabled during the run, and only Next is re-enabled afterwards.
    ''' </summary>
    Private Sub DoJob()
        Dim dt As New results.resultsDataTable
        Dim myrw As results.resultsRow = Nothing
        Dim editFile As IO.MemoryStream
        Dim myicon_ok As IO.MemoryStream
        Dim myicon_nok As IO.MemoryStream
        Dim local_result As String = ""
        Dim fn As String = ""

        editFile = New MemoryStream
        myicon_ok = New MemoryStream
        myicon_nok = New MemoryStream

        ' The icons are written as PNG bytes into memory streams. MemoryStream.ToArray still
        ' returns the bytes after Close, so each result row can copy them later.
        My.Resources.bila16.Save(editFile, ImageFormat.Png)
        My.Resources._24_em_check.Save(myicon_ok, ImageFormat.Png)
        My.Resources._24_message_warn.Save(myicon_nok, ImageFormat.Png)

        editFile.Close()
        myicon_ok.Close()
        myicon_nok.Close()

        Wizard1.BackEnabled = False
        Wizard1.NextEnabled = False

        With LoadingCircle1
            .RotationSpeed = 50
            .Visible = True
            .Active = True
        End With
        dgv.Rows.Clear()
        dgv.DataSource = dt
        UpravaVzhleduTabulky2(dt)
        'loop pres všechno co je ve vybrane_soubory

        For Each fn In vybrane_soubory
            myrw = CType(dt.NewRow, results.resultsRow)
            myrw.filename = fn
            local_result = Me.SavePicture(fn)
            ' SavePicture reports success with an empty string. Any other text is shown as the
            ' error, beside the warning icon.
            If local_result = "" Then
                myrw.icon = myicon_ok.ToArray
                myrw.result = "OK"
            Else
                myrw.icon = myicon_nok.ToArray
                myrw.result = local_result
            End If
            dt.Rows.Add(myrw)
            ' DoEvents lets each result row and the spinner paint before the next file is
            ' processed.
            My.Application.DoEvents()
        Next
        Wizard1.NextEnabled = True
        With LoadingCircle1
            .Visible = False
            .Active = False
        End With
    End Sub
    ''' <summary>
    ''' Converts one file and returns "" on success, or a message on failure. It fixes the forced
    ''' type, decodes by extension, chooses an encoder and then branches by mode. Only .jpg, .jpeg,
    ''' .tif and .tiff get a decoder. Any other extension leaves bitmapDec Nothing, so its later use
    ''' throws, and that exception text becomes the result.
    ''' </summary>
    Private Function SavePicture(ByVal fn As String) As String
        Dim result As String = ""
        Dim fs As FileStream = Nothing
        Dim thumb As BitmapFrame = Nothing
        Dim bitmapDec As BitmapDecoder = Nothing
        Dim thumbnailEnc As BitmapEncoder = Nothing
        Dim jpgEnc As JpegBitmapEncoder = Nothing
        Dim gifEnc As GifBitmapEncoder = Nothing
        Dim bmpEnc As BmpBitmapEncoder = Nothing
        Dim pngEnc As PngBitmapEncoder = Nothing
        Dim tiffEnc As TiffBitmapEncoder = Nothing
        Dim fsout As FileStream = Nothing
        Dim outfn As String = ""
        Dim err_local As Boolean = False

        Try
            ' Combo text that matches none of the five types leaves mForceFileType at the value
            ' from the previous call.
            If CheckBox1.Checked Then
                Select Case FlatComboBox1.Text.ToString.Trim.ToLower
                    Case "jpeg" : mForceFileType = FileType.JPEG
                    Case "tiff" : mForceFileType = FileType.TIFF
                    Case "png" : mForceFileType = FileType.PNG
                    Case "bmp" : mForceFileType = FileType.BMP
                    Case "gif" : mForceFileType = FileType.GIF
                End Select
            Else
                mForceFileType = FileType.NoChange
            End If
            Try
                'source *** decode
                fs = New FileStream(fn, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Select Case System.IO.Path.GetExtension(fn).ToLower
                    Case ".jpg", ".jpeg"
                        ' With BitmapCacheOption.None, pixels are read from fs on demand, so fs
                        ' stays open until the encoder has saved.
                        bitmapDec = New JpegBitmapDecoder(fs, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                        jpgEnc = New JpegBitmapEncoder()
                        thumbnailEnc = jpgEnc
                    Case ".tiff", ".tif"
                        bitmapDec = New TiffBitmapDecoder(fs, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                        tiffEnc = New TiffBitmapEncoder()
                        tiffEnc.Compression = TiffCompression1.TIFFcompression
                        thumbnailEnc = tiffEnc
                End Select

                'encoders ***
                If mForceFileType <> FileType.NoChange Then
                    thumbnailEnc = Nothing
                    Select Case mForceFileType
                        Case FileType.JPEG
                            jpgEnc = New JpegBitmapEncoder()
                            thumbnailEnc = jpgEnc
                        Case FileType.TIFF
                            tiffEnc = New TiffBitmapEncoder()
                            tiffEnc.Compression = TiffCompression1.TIFFcompression
                            thumbnailEnc = tiffEnc
                        Case FileType.PNG
                            thumbnailEnc = New PngBitmapEncoder()
                        Case FileType.BMP
                            thumbnailEnc = New BmpBitmapEncoder()
                        Case FileType.GIF
                            thumbnailEnc = New GifBitmapEncoder()
                    End Select
                End If

                ' An empty outfn means GetNewFilename failed. The branches below then report
                ' message 234 instead of writing a file.
                outfn = Me.GetNewFilename(fn)

                If Me.mRezim = MujRezim.ExportThumbs Then
                    'vyhodíme thumby
                    ' ----- result to thumbnailEnc ***
                    thumb = bitmapDec.Frames(0)
                    Try
                        If Me.mForceFileType = FileType.PNG Then
                            thumbnailEnc.Frames.Add(BitmapFrame.Create(thumb.Thumbnail))
                        Else
                            thumbnailEnc.Frames.Add(BitmapFrame.Create(thumb.Thumbnail, Nothing, Nothing, thumb.ColorContexts))
                        End If
                    Catch exc As Exception
                        SavePicture = MDXML.Get_MessagesByID(235, "")
                        Exit Function
                    End Try
                    ' ----- save to file ***
                    If outfn = "" Then
                        result = MDXML.Get_MessagesByID(234, "")
                    Else
                        fsout = New FileStream(outfn, FileMode.Create, FileAccess.ReadWrite)
                        thumbnailEnc.Save(fsout)
                        fsout.Close()
                    End If
                ElseIf Me.CheckBox4.Checked And Me.dgv2.SelectedRows.Count > 0 Then
                    'provádění změn s výjimkami
                    If Me.RadioButton1.Checked Then
                        result = RemoveSelectedTags(fn, outfn)
                    Else
                        result = RemoveAllExcept(fn, outfn)
                    End If
                Else
                    'nic neměním, chci převést pouze na jiný filetype
                    ' ----- result to thumbnailEnc ***
                    For Each thumb In bitmapDec.Frames
                        If Me.mForceFileType = FileType.PNG Then
                            thumbnailEnc.Frames.Add(BitmapFrame.Create(thumb))
                        Else
                            thumbnailEnc.Frames.Add(BitmapFrame.Create(thumb, Nothing, Nothing, thumb.ColorContexts))
                        End If
                    Next
                    ' ----- save to file ***
                    If outfn = "" Then
                        result = MDXML.Get_MessagesByID(234, "")
                    Else
                        fsout = New FileStream(outfn, FileMode.Create, FileAccess.ReadWrite)
                        thumbnailEnc.Save(fsout)
                        fsout.Close()
                    End If
                End If
                fs.Close()
            Catch ex As Exception
                result = ex.Message
            Finally
                If fs IsNot Nothing Then fs.Close()
                If fsout IsNot Nothing Then fsout.Close()
            End Try
        Catch ex As Exception
            result = ex.Message
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Reads the source metadata and builds one PopisZmen per ticked row of mdt (all rows, not the
    ''' filtered view). The current value goes in the fourth argument and Nothing in the fifth.
    ''' ZapsatBezRekomprese then writes OutFilename. Each log entry not equal to "OK" appends
    ''' message 236, the operation and ";", so two failures produce two such parts.
    ''' </summary>
    Private Function RemoveSelectedTags(ByVal SourceFilename As String, ByVal OutFilename As String) As String
        Dim result As String = ""
        Dim myOrigFile As EXIFeditor.Metadata = Nothing
        Dim row As EXIFeditor.Metadata.MD_row
        Dim vysledek As EXIFeditor.Metadata.Log
        Dim popis As EXIFeditor.PopisZmen = Nothing
        Dim poleZaznamu As New ArrayList
        Dim value As Object = Nothing

        Try
            'instance souboru ***
            myOrigFile = New EXIFeditor.Metadata(SourceFilename, mdt)
            myOrigFile.ReadAllMetadata()
            'přidat do metadatového pole pro odstranění
            For Each r As MDXMLclass.metadataRow In mdt.Rows
                If r.selected Then
                    row = myOrigFile(r.TagName)
                    value = row.Value
                    popis = New EXIFeditor.PopisZmen(r.Tag, String.Format("{0}.{1}", r.TagClass, r.TagName), r.TagType, value, Nothing, Nothing)
                    poleZaznamu.Add(popis)
                End If
            Next
            'odstranit označené tagy
            For Each vysledek In myOrigFile.ZapsatBezRekomprese(poleZaznamu, False, Path.GetDirectoryName(OutFilename), Path.GetFileName(OutFilename), TiffCompressOption.None)
                If Not vysledek.vysledek = "OK" Then result &= String.Format("{0} {1};", MDXML.Get_MessagesByID(236, ""), vysledek.operace)
            Next
        Catch ex As Exception
            result = ex.Message
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Collects the ticked tags with their values in the fifth PopisZmen argument, the reverse of
    ''' RemoveSelectedTags. It copies the source pixels into new frames written to OutFilename, then
    ''' reopens that file and applies the collected entries with ZapsatBezRekomprese.
    ''' </summary>
    Private Function RemoveAllExcept(ByVal SourceFilename As String, ByVal OutFilename As String) As String
        Dim result As String = ""
        Dim value As Object = Nothing
        Dim src_jpg As Stream = Nothing
        Dim row As EXIFeditor.Metadata.MD_row
        Dim frm As System.Windows.Media.Imaging.JpegBitmapEncoder = Nothing
        Dim dst As Stream = Nothing
        Dim vysledek As EXIFeditor.Metadata.Log
        Dim arr_vysledky As ArrayList
        Dim popis As EXIFeditor.PopisZmen = Nothing
        Dim myOrigFile As EXIFeditor.Metadata = Nothing
        Dim poleZaznamu As New ArrayList
        Dim myFrame As BitmapFrame = Nothing
        Dim bmpenc As System.Windows.Media.Imaging.BitmapEncoder = Nothing
        Dim tiffBenc As System.Windows.Media.Imaging.TiffBitmapEncoder = Nothing
        Dim tiffBdec As System.Windows.Media.Imaging.TiffBitmapDecoder = Nothing
        Dim bmpdec As System.Windows.Media.Imaging.BitmapDecoder = Nothing
        Dim bmpSrc As System.Windows.Media.Imaging.BitmapSource = Nothing
        Dim myPixels() As Byte = Nothing
        Dim myStride As Integer = 0

        Try
            'instance souboru ***
            myOrigFile = New EXIFeditor.Metadata(SourceFilename, mdt)
            myOrigFile.ReadAllMetadata()
            'přidat do odstraňovacího pole
            For Each r As MDXMLclass.metadataRow In mdt.Rows
                If r.selected Then
                    row = myOrigFile(r.TagName)
                    value = row.Value
                    popis = New EXIFeditor.PopisZmen(r.Tag, String.Format("{0}.{1}", r.TagClass, r.TagName), r.TagType, Nothing, value, Nothing)
                    poleZaznamu.Add(popis)
                End If
            Next
            'open file ***
            myOrigFile = Nothing

            src_jpg = New FileStream(SourceFilename, FileMode.Open, FileAccess.Read, FileShare.Read)
            Select Case Path.GetExtension(SourceFilename).ToLower
                Case ".jpg", ".jpeg"
                    bmpdec = New JpegBitmapDecoder(src_jpg, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    frm = New JpegBitmapEncoder()
                    bmpenc = CType(frm, System.Windows.Media.Imaging.BitmapEncoder)
                Case ".tiff", ".tif"
                    bmpdec = New TiffBitmapDecoder(src_jpg, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    tiffBenc = New TiffBitmapEncoder()
                    tiffBenc.Compression = Me.TiffCompression1.TIFFcompression
                    bmpenc = CType(tiffBenc, System.Windows.Media.Imaging.BitmapEncoder)
            End Select

            ' Same forced-type override as in SavePicture, so both paths write the format
            ' GetNewFilename used for the extension.
            If Me.mForceFileType <> FileType.NoChange Then
                bmpenc = Nothing
                Select Case Me.mForceFileType
                    Case FileType.JPEG
                        frm = New JpegBitmapEncoder()
                        bmpenc = CType(frm, System.Windows.Media.Imaging.BitmapEncoder)
                    Case FileType.TIFF
                        tiffBenc = New TiffBitmapEncoder()
                        tiffBenc.Compression = Me.TiffCompression1.TIFFcompression
                        bmpenc = CType(tiffBenc, System.Windows.Media.Imaging.BitmapEncoder)
                    Case FileType.PNG
                        bmpenc = New PngBitmapEncoder()
                    Case FileType.BMP
                        bmpenc = New BmpBitmapEncoder()
                    Case FileType.GIF
                        bmpenc = New GifBitmapEncoder()
                End Select
            End If

            dst = New FileStream(OutFilename, FileMode.Create, FileAccess.ReadWrite)
            dst.Seek(0, SeekOrigin.Begin)

            Dim bfm As System.Windows.Media.Imaging.BitmapFrame = Nothing
            Dim out As System.Windows.Media.Imaging.BitmapSource = Nothing
            myStride = 0
            'Get image pixels to array by calling CopyPixels
            'This method returns uncompressed array of raw pixels
            'Its size = overall number of bits in bitmap / Number of bits in byte
            For Each bfm In bmpdec.Frames
                With bfm
                    ' Bytes per row round the bit count up to whole bytes. For example, a
                    ' 10-pixel-wide 1 bpp frame gives (10 + 7) / 8 = 2.125, which is stored as 2.
                    ' ReDim takes an upper bound, so the buffer gets stride × height + 1 bytes.
                    myStride = (.PixelWidth * .Format.BitsPerPixel + 7) / 8
                    ReDim myPixels((myStride * .PixelHeight))
                    bfm.CopyPixels(myPixels, myStride, 0)
                    'Create new image
                    out = BitmapSource.Create(.PixelWidth, .PixelHeight, .DpiX, .DpiY, .Format, .Palette, myPixels, myStride)
                End With
                bmpenc.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(out))
            Next
            ' Both streams are closed before the written file is reopened for metadata, so the
            ' reader sees the complete file.
            bmpenc.Save(dst)
            src_jpg.Close()
            dst.Close()
            'spustit zmeny ***
            myOrigFile = New EXIFeditor.Metadata(OutFilename, mdt)
            myOrigFile.ReadAllMetadata()
            'odstraneni vsech kromě označených ***
            arr_vysledky = myOrigFile.ZapsatBezRekomprese(poleZaznamu, False, "", "", TiffCompressOption.None)
            For Each vysledek In arr_vysledky
                If Not vysledek.vysledek = "OK" Then result &= String.Format("{0} {1};", MDXML.Get_MessagesByID(236, ""), vysledek.operace)
            Next
            myOrigFile = Nothing
        Catch ex As Exception
            result = ex.Message
        Finally
            If src_jpg IsNot Nothing Then src_jpg.Close()
            If dst IsNot Nothing Then dst.Close()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Builds the output path. The name comes from the rename mask when renaming is ticked and the
    ''' mask is not empty, and otherwise from the source name. It is placed in the TextBox1 folder,
    ''' and the extension follows any forced type. For example, "C:\in\IMG_1.JPG" with target
    ''' "D:\out" forced to PNG gives "D:\out\IMG_1.png". Any exception yields "".
    ''' </summary>
    Private Function GetNewFilename(ByVal f As String) As String
        Dim result As String = ""
        Dim myrename As RenamePatternClass = Nothing
        Try
            myrename = New RenamePatternClass(MDXML)
            If CheckBox2.Checked And Not TextBox2.Text = "" Then
                result = Path.GetFileName(myrename.GetRenamedFilename(TextBox2.Text, f))
            Else
                result = Path.GetFileName(f)
            End If
            result = Path.Combine(TextBox1.Text, result)

            If mForceFileType <> FileType.NoChange Then
                Select Case mForceFileType
                    Case FileType.JPEG : result = Path.ChangeExtension(result, ".jpg")
                    Case FileType.TIFF : result = Path.ChangeExtension(result, ".tiff")
                    Case FileType.PNG : result = Path.ChangeExtension(result, ".png")
                    Case FileType.BMP : result = Path.ChangeExtension(result, ".bmp")
                    Case FileType.GIF : result = Path.ChangeExtension(result, ".gif")
                End Select
            End If

        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Turns the search text into a DataView LIKE filter on TagName. Quotes are doubled, and [ ] *
    ''' % are wrapped in brackets so they match literally. For example, "50%" becomes "TagName LIKE
    ''' '*50[%]*'". Empty text clears the filter before the table is reloaded.
    ''' </summary>
    Private Sub SearchBox1_Hledej(ByVal t As String) Handles SearchBox1.Hledej
        If t = "" Then
            Me.AktualniFiltr = ""
        Else
            Dim hledany As New System.Text.StringBuilder
            For Each c As Char In t
                Select Case c
                    Case "'"c : hledany.Append("''")
                    Case "["c, "]"c, "*"c, "%"c : hledany.Append("[").Append(c).Append("]")
                    Case Else : hledany.Append(c)
                End Select
            Next
            Me.AktualniFiltr = String.Format("TagName LIKE '*{0}*'", hledany.ToString)
        End If
        Me.LoadMetaData()
    End Sub

End Class
