' Toolbar and menu command handlers for the main form, most of them built around the shared list
' funkce.SeznamZmen of EXIFeditor.PopisZmen entries and the My.Settings values. Loading, removing,
' or merging entries from the panorama or table dialogs changes that list first. ZobrazitZmeny
' then rebuilds queue_list_xp from it, and Zmeny runs last. Advanced mode is stored in
' My.Settings.AdvancedMode and applied by ChangeMode, which shows or hides the advanced controls.
' Other handlers switch to the browser tab, open dialogs, start external processes, or re-run the
' tag filter and preview.
Imports System.IO
Imports XPExplorerBar
Imports System.Text.Encoding
Imports System.Xml.Serialization

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The numeric values follow the EXIF/TIFF field type codes. Codes 6, 8 and anything above 10
    ''' have no member, so casting such a code gives an unnamed EXIFtype value.
    ''' </summary>
    Public Enum EXIFtype As Short
        ETByte = 1          'uchar.as.char
        ETAscii = 2         '„=char*, Asci?string (÷llig unkritisch)“
        ETShort = 3         'ushort[]
        ETlong = 4          'ulong[]
        ETrational = 5      'URATIONAL[] {uint, uint}
        ETundefined = 7     'byte[]
        ETslong = 9         'slong[]
        ETsrational = 10    'SRATIONAL[] {int, int}

    End Enum

    'Quick FINDER
    Private quick_finder As quick_finder

    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses below can attach to their
    ''' events.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents filelist As GroupedComboBox
    Friend WithEvents Expando2 As XPExplorerBar.Expando
    Friend WithEvents af_btn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton5 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents CommitChangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents queue_list_xp As XPExplorerBar.XPListView
    Friend WithEvents Add2QueueBtn As Glass.GlassButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tab_browser As System.Windows.Forms.TabPage
    Friend WithEvents tv As System.Windows.Forms.TreeView
    Friend WithEvents wb As System.Windows.Forms.WebBrowser
    Friend WithEvents FullQPreview As System.Windows.Forms.ToolStripLabel
    Friend WithEvents AdvancedModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

#Region "Toolstrip and Menu Commands"

    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        ' Confirmation is asked only when the list already holds entries. Any answer other than
        ' Yes leaves the current list untouched.
        If funkce.SeznamZmen.Count > 0 Then
            If MsgBox(funkce.MDXML.Get_MessagesByID(40), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, funkce.MDXML.Get_MessagesByID(25)) <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' Clear empties the old ArrayList object before the reference is replaced on the next
        ' line, so any other holder of that same object also sees it empty.
        funkce.SeznamZmen.Clear()
        funkce.SeznamZmen = funkce.GetChangesFromFile
        ' The view is rebuilt from the newly loaded list before Zmeny runs.
        ZobrazitZmeny()
        StatusBar.Text = funkce.MDXML.Get_MessagesByID(39)
        Zmeny()
    End Sub

    ''' <summary>
    ''' Rebuilds queue_list_xp from scratch on every call, adding one row per entry in
    ''' funkce.SeznamZmen in list order.
    ''' </summary>
    Private Sub ZobrazitZmeny()
        Dim stav As Integer
        Dim pl As ListViewItem = Nothing

        stav = 0
        queue_list_xp.Items.Clear()

        For Each z As EXIFeditor.PopisZmen In funkce.SeznamZmen
            ' stav is reset for each entry and is used as the row's image index.
            stav = 0

            'test kvality zmen
            If z.StaraHodnota Is Nothing Then stav = 1
            ' Later checks override earlier ones, so the precedence is AdvancedFeature (3), then a
            ' missing NovaHodnota (2), then a missing StaraHodnota (1), otherwise 0. For example,
            ' an entry with both values Nothing and an empty AdvancedFeature gets 2.
            If z.NovaHodnota Is Nothing Then stav = 2
            If z.AdvancedFeature <> "" Then stav = 3 'advanced

            pl = New ListViewItem(z.Nazev, stav)
            ' The row keeps the entry object itself, so RemoveToolStripMenuItem2_Click can hand it
            ' back to SeznamZmen.Remove.
            pl.Tag = z

            ' Entries with an AdvancedFeature show the fixed text "(AF)" instead of a formatted
            ' NovaHodnota.
            If z.AdvancedFeature = "" Then
                pl.SubItems.Add(EXIFeditor.Metadata.GetStringValue(z.NovaHodnota, z.Type))
            Else
                pl.SubItems.Add("(AF)")
            End If

            queue_list_xp.Items.Add(pl)
            pl = Nothing
        Next
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim chg As String = funkce.SaveChangesToFile(funkce.SeznamZmen)
        ' An empty return from SaveChangesToFile leaves the status bar unchanged. Otherwise
        ' message 13 is shown, followed by the returned text.
        If chg <> "" Then StatusBar.Text = funkce.MDXML.Get_MessagesByID(13) & " " & chg

    End Sub

    Private Sub RemoveToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem2.Click
        ' Runs only with exactly one selected row; no selection or a multiple selection does
        ' nothing.
        If queue_list_xp.SelectedItems.Count <> 1 Then Exit Sub

        ' ArrayList.Remove deletes the first element equal to the row's Tag, and the view is then
        ' rebuilt from the list.
        funkce.SeznamZmen.Remove(CType(queue_list_xp.SelectedItems(0).Tag, EXIFeditor.PopisZmen))
        ZobrazitZmeny()

    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ShowHelp()
    End Sub

    Private Sub ShowHelp()
        ' Switches to the browser tab first so the page loads where it is visible. The path is the
        ' working directory plus "\" plus the LocalHelp setting.
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(funkce.GetWorkdir & "\" & My.Settings.LocalHelp)

    End Sub

    Private Sub AdvancedModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedModeToolStripMenuItem.Click
        ' The setting is flipped and saved before ChangeMode reads it.
        My.Settings.AdvancedMode = Not My.Settings.AdvancedMode
        My.Settings.Save()
        ChangeMode(My.Settings.AdvancedMode)
    End Sub

    ''' <summary>
    ''' The AdvancedMode argument is not read. Every control state comes from
    ''' My.Settings.AdvancedMode, so the setting must already hold the wanted mode.
    ''' </summary>
    Private Sub ChangeMode(ByVal AdvancedMode As Boolean)
        Try
            Expando2.Visible = My.Settings.AdvancedMode
            AdvancedModeToolStripMenuItem.Checked = My.Settings.AdvancedMode
            ' The Save item and the Commit item are shown in opposite modes, so exactly one of
            ' them is visible.
            SaveToolStripMenuItem1.Visible = Not My.Settings.AdvancedMode
            CommitChangesToolStripMenuItem.Visible = My.Settings.AdvancedMode
            ToolStripDropDownButton1.Visible = My.Settings.AdvancedMode
            UndoToolStripMenuItem.Visible = My.Settings.AdvancedMode
            af_btn.Visible = My.Settings.AdvancedMode
            ToolStripSplitButton5.Visible = My.Settings.AdvancedMode

            If My.Settings.AdvancedMode Then
                'uprav tooltip pro tlacitko pridani zmeny
                ToolTip1.SetToolTip(Add2QueueBtn, funkce.MDXML.Get_MessagesByID(95)) 'ctvercove tlacitko
                Add2QueueBtn.Image = My.Resources.database_down24
                StatusBarPane_mode.Text = funkce.MDXML.Get_MessagesByID(92) 'adv mode
                StatusBarPane_mode.Image = My.Resources.cool.ToBitmap
            Else
                ToolTip1.SetToolTip(Add2QueueBtn, funkce.MDXML.Get_MessagesByID(96)) '(okamzite zmeny)
                Add2QueueBtn.Image = My.Resources.save_24_h
                StatusBarPane_mode.Text = funkce.MDXML.Get_MessagesByID(91) 'normal mode
                StatusBarPane_mode.Image = Nothing
            End If
        Catch ex As Exception
            ' Controls updated before an exception keep their new state; only the message reaches
            ' the status bar.
            StatusBar.Text = ex.Message
        End Try

    End Sub

    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(funkce.GetWorkdir & "\" & My.Settings.DonatePage)

    End Sub

    Private Sub ToolStripButton12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles print_info_btn.Click
        ' Prints whatever page wb currently displays.
        wb.ShowPrintDialog()
    End Sub

    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        EIDialog()

    End Sub

    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        If filelist.SelectedItem Is Nothing Then Exit Sub

        InfoView()

    End Sub

    Private Sub MEcmdToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MEcmdToolStripMenuItem.Click
        ' /k keeps the console window open after mecmd.exe ends. The working directory is the
        ' application's startup folder.
        Process.Start(New ProcessStartInfo("cmd.exe", "/k mecmd.exe") With {.WorkingDirectory = Application.StartupPath})
    End Sub

    Private Sub UploadPicturesToFlickrToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UploadPicturesToFlickrToolStripMenuItem.Click
        Dim form As flickr_upload = Nothing

        form = New flickr_upload
        ' Opens modally, so the handler continues only after the dialog closes.
        form.ShowDialog(Me)

    End Sub

    Private Sub UploadToPicasaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadToPicasaToolStripMenuItem.Click
        Dim form As picasa_upload = Nothing

        form = New picasa_upload
        form.ShowDialog(Me)

    End Sub

    Private Sub OpenMetaEditorWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMetaEditorWizardToolStripMenuItem.Click
        Dim frm As New MEwizard

        ' Every file in filelist is passed, not just the selected one.
        For Each item As ComboboxItem_ex In filelist.Items
            frm.PridejFotku(item.Hodnota)
        Next

        ' Opens non-modally, so this handler returns while the wizard stays open.
        frm.Show()

    End Sub

    Private Sub ToolStripButton19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton19.Click
        quick_finder.Show()

    End Sub

    ''' <summary>
    ''' Vstupní funkce - textový filtr
    ''' </summary>
    ''' <param name="TextFiltru">Textový filtr</param>
    Friend Sub ZmenaFiltru(ByVal TextFiltru As String)
        ' Any non-empty text, including spaces only, turns the filter on.
        FilterON = Not TextFiltru.Equals("")

        If FilterON Then
            Me.ToolStripButton19.Image = My.Resources.filter
            Me.ToolStripButton19.ToolTipText = String.Format("Filter ON = '{0}'", TextFiltru)
        Else
            Me.ToolStripButton19.Image = My.Resources.filter_inactive
            Me.ToolStripButton19.ToolTipText = "Filter OFF"
        End If

        ' Repopulates the tag combobox so the new filter state takes effect at once.
        Me.ZobrazeniTaguVComboboxu()

    End Sub  'ZmenaFiltru

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tv.ExpandAll()

    End Sub

    Private Sub ToolStripButton12_Click_2(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        tv.CollapseAll()

    End Sub

    Private Sub CheckNewVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckNewVersionToolStripMenuItem.Click
        Dim Zprava As VersionIsCurrent
        Dim msg As String = ""
        Zprava = Nothing

        Try
            'kontrola aktualniho WEB stavu
            If File.Exists(My.Settings.MEupdaterPathLatest) Then
                ' When a newer updater file exists, it overwrites the current updater path before
                ' the version check runs.
                File.Copy(My.Settings.MEupdaterPathLatest, My.Settings.MEupdaterPath, True)
            End If

            ' The server answers the newest version number, e.g. "3.1.0.0"; an empty answer
            ' (already reported by CheckVersion) ends the check.
            msg = funkce.CheckVersion()
            If msg = "" Then Exit Sub

            If funkce.OnlineVerzeJeNovejsi(msg) Then
                ' The updater replaces the program's files, so this window closes after starting it.
                Process.Start(My.Settings.MEupdaterPath)
                Me.Close()
            Else
                Zprava = New VersionIsCurrent
                Zprava.Show()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub FullQPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullQPreview.Click
        ' The setting is flipped and saved before the label and preview are updated.
        My.Settings.ShowFullPictureInPreview = Not My.Settings.ShowFullPictureInPreview
        My.Settings.Save()

        If My.Settings.ShowFullPictureInPreview Then
            ' Message 240 is a format string, and message 238 or 239 is inserted into it depending
            ' on the new setting.
            FullQPreview.Text = String.Format(funkce.MDXML.Get_MessagesByID(240), funkce.MDXML.Get_MessagesByID(238))
        Else
            FullQPreview.Text = String.Format(funkce.MDXML.Get_MessagesByID(240), funkce.MDXML.Get_MessagesByID(239))
        End If

        'znovu zobraz nahled
        NacteniDat(funkce.GetCurrentFileName)

    End Sub

    Private Sub AddANewTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddANewTagToolStripMenuItem.Click
        AddTag()
    End Sub

    Private Sub RemoveTagToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveTagToolStripMenuItem.Click
        RemoveTag()

    End Sub

    Private Sub GooglePanoramaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GooglePanoramaToolStripMenuItem.Click
        Dim form As GPano = New GPano
        Dim hl As ArrayList
        Dim licence As String = ""

        hl = New ArrayList

        With form
            .PictureFiles = funkce.SeznamFotek
            ' With no file selected in filelist, the dialog starts on the first photo.
            If filelist.SelectedItem IsNot Nothing Then .SelectedPicture = DirectCast(filelist.SelectedItem, ComboboxItem_ex).Hodnota
            ' ArrayList.Clone is shallow. The dialog edits its own list but shares the same
            ' PopisZmen objects.
            .SeznamZmen = CType(funkce.SeznamZmen.Clone, ArrayList)
            .ShowDialog(Me)

            ' A returned Nothing keeps the current list. Otherwise its contents are replaced in
            ' place, so the same ArrayList object stays in funkce.SeznamZmen.
            If .SeznamZmen IsNot Nothing Then
                funkce.SeznamZmen.Clear()
                funkce.SeznamZmen.AddRange(.SeznamZmen)
                ZobrazitZmeny()
                Zmeny()

            End If
        End With

    End Sub

    Private Sub EditInTableToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditInTableToolStripMenuItem.Click
        EditInTable()
    End Sub

    Private Sub EditInTableToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EditInTableToolStripMenuItem1.Click
        EditInTable()
    End Sub

    Private Sub EditInTable()
        Dim form As TagTable = New TagTable

        ' The table dialog receives the current MData and file name.
        form.mdata = MData
        form.FileName = funkce.GetCurrentFileName

        ' Any result other than OK discards the dialog's edits.
        If form.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        'hodnoty
        If form.SeznamZmen IsNot Nothing Then
            ' The dialog's entries are appended to the existing list without any check for
            ' duplicates.
            funkce.SeznamZmen.AddRange(form.SeznamZmen)
            ZobrazitZmeny()
            Zmeny()
        End If

    End Sub
#End Region

End Class
