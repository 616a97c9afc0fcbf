Imports System.IO
Imports EXIFeditor.EXIFeditor

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"

    ''' <summary>
    ''' The values follow the TIFF/EXIF field type codes. Codes 6 and 8 are not listed.
    ''' </summary>
    Public Enum EXIFtype As Short
        ETByte = 1
        ETAscii = 2
        ETShort = 3
        ETlong = 4
        ETrational = 5
        ETundefined = 7
        ETslong = 9
        ETsrational = 10
    End Enum

#End Region

#Region "Called when Click ToolStripMenuItem1" 'Save Only pictures

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Me.SaveOnlyPicture(True)
    End Sub

    Private Sub SaveOnlyPicture(ByVal ExportThumbnail As Boolean)
        Dim RS As New ExportExif_soubory
        Dim SP As New SavePicture
        Dim advanced As Boolean = False
        Dim s As String = ""
        Dim files2save As New ArrayList
        Try
            ' With no photos loaded, nothing is shown at all.
            If funkce.SeznamFotek.Count < 1 Then
                Exit Sub
            End If
            Dim x As DialogResult = RS.ShowDialog(Me)

            ' Any result other than OK, including closing the dialog, cancels and reports that on
            ' the status bar.
            If x <> Windows.Forms.DialogResult.OK Then
                StatusBar.Text = funkce.MDXML.Get_MessagesByID(53, "")
                Exit Sub
            End If

            advanced = RS.RadioButton1.Checked

            ' In advanced mode every file currently listed in filelist is saved. Otherwise only
            ' the current file is saved, so the list always has at least one entry.
            If advanced Then
                'ukládáme všechny soubory z vyhledavani
                For Each cmbbx As ComboboxItem_ex In filelist.Items
                    files2save.Add(cmbbx.Hodnota)
                Next
            Else
                'ukládáme soubor
                files2save.Add(funkce.GetCurrentFileName)
            End If

            With SP
                .thumbnailmode = ExportThumbnail
                .SeznamSouboru = files2save
                .ShowDialog(Me)
            End With

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Called when Click ToolStripMenuItem2" 'Copy Metadata

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        CopyMetadataBetween2Photos()
    End Sub

    Private Sub CopyMetadataBetween2Photos()
        Dim copyMetadata As New CopyMetadata

        copyMetadata.ShowDialog(Me)
    End Sub

#End Region

#Region "Called when Click ToolStripMenuItem3" 'GPS Geotagger
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        GPSwrite()
    End Sub
    Private Sub GPSwrite()
        Dim gps As New geotagger
        ' The geotagger is shown modeless, so the main window stays usable while it is open.
        gps.Show()
    End Sub
#End Region

#Region "Called Queue list index changed"
    Private Sub queue_list_xp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles queue_list_xp.SelectedIndexChanged
        Dim num As Integer = 0
        Try
            ' With no selection, SelectedItems(0) throws and the catch leaves ComboBox1 unchanged.
            ' FindString returns -1 when no entry matches, and setting SelectedIndex to -1 clears
            ' the combo selection.
            num = Me.ComboBox1.FindString(Me.queue_list_xp.SelectedItems(0).Text)
            Me.ComboBox1.SelectedIndex = num
        Catch ex As Exception
        End Try

        ' Removal needs exactly one selected queue item, because RemoveToolStripMenuItem2_Click
        ' acts only on SelectedItems(0).
        Me.RemoveToolStripMenuItem2.Enabled = (Me.filelist.Items.Count > 0) And (Me.queue_list_xp.SelectedItems.Count = 1)
    End Sub
#End Region

#Region "Exit - calling form close"
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

#Region "Webové stránky"
    Private Sub WebSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebSiteToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(My.Settings.Homepage)
    End Sub

    Private Sub SupportForumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportForumToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(My.Settings.SupportForum)
    End Sub
#End Region

#Region "Ovládání prohlížeče"


#Region "Prochazet zpet a vpred v historii"
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        wb.GoBack()
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        wb.GoForward()
    End Sub
#End Region

#Region "Zastav renderovani"
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        wb.Stop()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        wb.Refresh()
    End Sub
#End Region

#End Region

#Region "Náhled fotky - zvetseni"
    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        If nahled.Image Is Nothing Then
            Exit Sub
        End If

        VelkyNahled()
    End Sub
#End Region

#Region "Náhled fotky - otócení o 90 stupno doleva"
    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton15.Click
        If nahled.Image Is Nothing Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Rotate270 turns the image 90 degrees left. RotateFlip changes the bitmap in place, and
        ' the PictureBox does not know about the change until Refresh repaints it.
        nahled.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        nahled.Refresh()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Náhled fotky - otócení o 90 stupno doprava"
    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton16.Click
        If nahled.Image Is Nothing Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Rotate90 turns the image 90 degrees right. The change is made in place, as for the left
        ' rotation.
        nahled.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        nahled.Refresh()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Zvetseni obrázku v panelu a zapnuti posouvani"
    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton18.Click
        ' Undocking plus AutoSize shows the picture at its native size inside a scrolling panel.
        ' PovolitPosunNahledu then enables mouse panning.
        preview_panel.AutoScroll = True
        nahled.Dock = DockStyle.None
        nahled.SizeMode = PictureBoxSizeMode.AutoSize
        PovolitPosunNahledu = True
    End Sub
#End Region

#Region "Zmenseni obrázku - zobrazeni cele fotky - zakázání posouvání obrázku"
    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton17.Click
        ' Fill plus Zoom fits the whole picture into the panel, and panning is switched off to
        ' match.
        preview_panel.AutoScroll = False
        nahled.Dock = DockStyle.Fill
        nahled.SizeMode = PictureBoxSizeMode.Zoom
        PovolitPosunNahledu = False
    End Sub
#End Region

#Region "Posouvani nahledu v panelu mysi"
    Private Sub nahled_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nahled.MouseMove
        If e.Button = MouseButtons.Left And PovolitPosunNahledu Then
            ' AutoScrollPosition reads back negative offsets but is set with positive ones, so
            ' subtracting the read value adds the current scroll. For example, with a start X of
            ' 100, the mouse at 60 and a read X of -50, dx = 100 - 60 + 50 = 90.
            Dim dx As Integer = m_PanStartPoint.X - e.X - preview_panel.AutoScrollPosition.X
            Dim dy As Integer = m_PanStartPoint.Y - e.Y - preview_panel.AutoScrollPosition.Y
            preview_panel.AutoScrollPosition = New Point(dx, dy)
        End If

    End Sub
#End Region

#Region "Ulozit strukturu MD do souboru."
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim sfd As SaveFileDialog = New SaveFileDialog
        With sfd
            .DefaultExt = ".txt"
            .Filter = funkce.MDXML.Get_MessagesByID(54, "")
            .AddExtension = True

            ' Cancelling leaves before anything is built or written.
            If Not (.ShowDialog() = DialogResult.OK) Then
                Exit Sub
            End If
        End With

        'Uložíme vypis do souboru
        Dim s As String = My.Application.Info.ProductName & " log, " & Now.ToShortDateString & " " & Now.ToShortTimeString & vbNewLine & vbNewLine
        ' Each root node starts at depth 0, and children are indented one tab per level below it.
        For Each rtrn As TreeNode In tv.Nodes
            s &= MakeTxtFromTreeView(rtrn, 0)
        Next

        ' False overwrites an existing file instead of appending to it.
        My.Computer.FileSystem.WriteAllText(sfd.FileName, s, False)

        StatusBar.Text = funkce.MDXML.Get_MessagesByID(13, "") & " " & sfd.FileName

    End Sub

    Private Function MakeTxtFromTreeView(ByRef rtvn As TreeNode, ByVal tabs As Integer) As String
        Dim s As String = ""
        ' A node at depth 2 gets two leading tabs, for example.
        s &= tabulatory(tabs) & rtvn.Text & vbNewLine

        If rtvn.Nodes.Count > 0 Then
            For Each rtn As TreeNode In rtvn.Nodes
                s &= MakeTxtFromTreeView(rtn, tabs + 1)
            Next
        End If

        Return s
    End Function

    ''' <summary>
    ''' Zero or a negative count gives an empty string, because the loop body never runs.
    ''' </summary>
    Private Function tabulatory(ByVal tabs As Integer) As String
        Dim s As String = ""
        For i As Integer = 1 To tabs
            s &= vbTab
        Next

        Return s
    End Function

#End Region

#Region "Komprimace nebo rozbaleni panelu s rychlým úpravami"
    Private Sub ToolStripButton11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        ' Only an exact height of 390 counts as expanded. Any other height, including a panel
        ' mid-resize, is treated as collapsed and gets expanded.
        If Me.Expando3.Size.Height = 390 Then
            Me.Expando3.ExpandedHeight = 180
            Me.GroupBox1.Visible = False
            Me.ToolStripButton11.Text = ">>"
        Else
            Me.Expando3.ExpandedHeight = 390
            Me.GroupBox1.Visible = True
            Me.ToolStripButton11.Text = "<<"
        End If

    End Sub
#End Region

#Region "Load Queue"
    Private Sub LoadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadToolStripMenuItem.Click
        ' Loading replaces the whole queue, so a non-empty queue needs a Yes before it is
        ' discarded.
        If funkce.SeznamZmen.Count > 0 Then
            Dim odpoved As MsgBoxResult = _
                MsgBox(funkce.MDXML.Get_MessagesByID(40, ""), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                       funkce.MDXML.Get_MessagesByID(25, ""))
            If odpoved <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' The old list is emptied before the reference is replaced with the one loaded from file.
        funkce.SeznamZmen.Clear()
        funkce.SeznamZmen = funkce.GetChangesFromFile()

        ZobrazitZmeny()

        StatusBar.Text = funkce.MDXML.Get_MessagesByID(39, "")

        ' Zmeny runs after the list view is rebuilt, so it sees the loaded queue.
        Zmeny()
    End Sub


    Private Sub ZobrazitZmeny()
        Dim od As ListViewItem = Nothing
        Dim icoi As Integer = 0

        Me.queue_list_xp.Items.Clear()

        For Each pz As PopisZmen In funkce.SeznamZmen
            icoi = 0
            If pz.StaraHodnota Is Nothing Then
                icoi = 1 'pridani tagu
            End If
            If pz.NovaHodnota Is Nothing Then
                icoi = 2 'odstraneni tagu
            End If

            ' The icon rules run in order, so the later ones win. An advanced-feature entry always
            ' gets icon 3. A missing new value gets 2 even when the old value is also missing.
            ' Only a plain change of an existing tag keeps 0.
            If pz.AdvancedFeature <> "" Then
                icoi = 3
            End If

            od = New ListViewItem(pz.Nazev, icoi)
            od.Tag = pz

            ' Advanced-feature entries carry no value to format, so only the "(AF)" marker is
            ' shown for them.
            If pz.AdvancedFeature = "" Then
                od.SubItems.Add(Metadata.GetStringValue(pz.NovaHodnota, pz.Type))
            Else
                od.SubItems.Add("(AF)")
            End If

            Me.queue_list_xp.Items.Add(od)
            od = Nothing
        Next
    End Sub
#End Region

#Region "Save Queue"
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Dim sCesta As String = funkce.SaveChangesToFile(funkce.SeznamZmen)
        If sCesta <> "" Then
            StatusBar.Text = funkce.MDXML.Get_MessagesByID(13, "") & " " & sCesta
        End If
    End Sub
#End Region

#Region "Called when Remove Item from Queue ListView"
    Private Sub RemoveToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem2.Click
        If Me.queue_list_xp.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        ' The queue entry is found through the item's Tag, which holds the same PopisZmen
        ' reference added in ZobrazitZmeny. The list view is then rebuilt from the queue rather
        ' than edited directly.
        funkce.SeznamZmen.Remove(CType(Me.queue_list_xp.SelectedItems(0).Tag, PopisZmen))
        ZobrazitZmeny()
    End Sub
#End Region

#Region "Help"
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        ShowHelp()
    End Sub

    Private Sub ShowHelp()
        'Show help in browser
        TabControl1.SelectedTab = tab_browser
        ' The help page is resolved against the working directory, not the current directory.
        wb.Navigate(funkce.GetWorkdir & "\" & My.Settings.LocalHelp)
    End Sub
#End Region

#Region "Menu->View->AdvancedMode"
    Private Sub AdvancedModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedModeToolStripMenuItem.Click
        My.Settings.AdvancedMode = Not My.Settings.AdvancedMode
        My.Settings.Save()
        ' ChangeMode reads My.Settings.AdvancedMode rather than its argument, so the setting must
        ' be flipped before this call.
        ChangeMode(My.Settings.AdvancedMode)
    End Sub

    ''' <summary>
    ''' Every toggled control follows the same setting. Normal mode shows a direct save item, while
    ''' advanced mode shows commit, undo and the queue tools instead.
    ''' </summary>
    Private Sub ChangeMode(ByVal AdvancedMode As Boolean)
        Try
            Expando2.Visible = My.Settings.AdvancedMode
            AdvancedModeToolStripMenuItem.Checked = My.Settings.AdvancedMode
            SaveToolStripMenuItem1.Visible = Not My.Settings.AdvancedMode
            CommitChangesToolStripMenuItem.Visible = My.Settings.AdvancedMode
            UndoToolStripMenuItem.Visible = My.Settings.AdvancedMode
            ToolStripSplitButton1.Visible = My.Settings.AdvancedMode
            af_btn.Visible = My.Settings.AdvancedMode
            ToolStripSplitButton5.Visible = My.Settings.AdvancedMode

            If My.Settings.AdvancedMode Then ' AdvancedMode
                Me.ToolTip1.SetToolTip(Me.Add2QueueBtn, funkce.MDXML.Get_MessagesByID(95, ""))
                Me.Add2QueueBtn.Image = My.Resources.database_down24
                Me.StatusBarPane_mode.Text = funkce.MDXML.Get_MessagesByID(92, "")
                Me.StatusBarPane_mode.Image = My.Resources.cool.ToBitmap
            Else
                Me.ToolTip1.SetToolTip(Me.Add2QueueBtn, funkce.MDXML.Get_MessagesByID(96, ""))
                Me.Add2QueueBtn.Image = My.Resources.save_24_h
                Me.StatusBarPane_mode.Text = funkce.MDXML.Get_MessagesByID(91, "")
                Me.StatusBarPane_mode.Image = Nothing
            End If
        Catch ex As Exception
            Me.StatusBar.Text = ex.Message
        End Try
    End Sub

#End Region

#Region "Donate"
    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem.Click
        TabControl1.SelectedTab = tab_browser
        wb.Navigate(funkce.GetWorkdir & "\" & My.Settings.DonatePage)
    End Sub
#End Region

#Region "Web Browser Print"
    Private Sub ToolStripButton12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles print_info_btn.Click
        wb.ShowPrintDialog()
    End Sub
#End Region

#Region "Export Metadata to File"
    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        If filelist.SelectedItem Is Nothing Then Exit Sub
        Dim s As String = funkce.GetCurrentFileName()
        ' The export works on MData together with the current file name, so it needs a selected
        ' file first.
        Dim expinfo As New FillInfoHTML(MData, s)
        expinfo.Export2File()
    End Sub
#End Region

#Region "Called when Click ToolStripMenuItem4" 'Show Info
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        If filelist.SelectedItem Is Nothing Then Exit Sub
        InfoView()
    End Sub
#End Region

#Region "Open command line"

    Private Sub MEcmdToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEcmdToolStripMenuItem.Click
        ' /k keeps the console open after mecmd.exe exits, so its output stays visible.
        System.Diagnostics.Process.Start("cmd.exe", "/k mecmd.exe")
    End Sub

#End Region

#Region "Flickr Upload"

    Private Sub UploadPicturesToFlickrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadPicturesToFlickrToolStripMenuItem.Click
        Dim flickr_upload As flickr_upload = Nothing
        flickr_upload = New flickr_upload
        flickr_upload.ShowDialog(Me)
    End Sub

#End Region

#Region "Upload a picture to Picasa"

    Private Sub UploadToPicasaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadToPicasaToolStripMenuItem.Click
        Dim pu As picasa_upload = Nothing
        pu = New picasa_upload
        pu.ShowDialog(Me)
    End Sub


#End Region

#Region "MEwizard - run wizard"
    Private Sub OpenMetaEditorWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMetaEditorWizardToolStripMenuItem.Click
        Dim WizardForm As New MEwizard
        ' The wizard also opens modeless.
        WizardForm.Show()
    End Sub
#End Region

#Region "Filter ON/OFF"
    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton19.Click
        quick_finder.ShowDialog()

        ' An empty filter string means the filter is off. Any other text turns it on.
        FilterON = Not (quick_finder.Filtr.Equals(""))

        ZmenaFiltru()
    End Sub

    Private Sub ZmenaFiltru()
        If FilterON Then
            ToolStripButton19.Image = My.Resources.filter
            ToolStripButton19.ToolTipText = String.Format("Filter ON = '{0}'", quick_finder.Filtr)
        Else
            ToolStripButton19.Image = My.Resources.filter_inactive
            ToolStripButton19.ToolTipText = "Filter OFF"
        End If

        ' The tag combobox is refreshed on every filter change, so the list always reflects the
        ' current filter state.
        ZobrazeniTaguVComboboxu()
    End Sub
#End Region

#Region "TreeView - ExpandALL, CollapseALL"
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        tv.ExpandAll()
    End Sub

    Private Sub ToolStripButton12_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        tv.CollapseAll()
    End Sub
#End Region

#Region "Check new version on website"
    Private Sub CheckNewVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckNewVersionToolStripMenuItem.Click
        Dim sVersion As String = ""
        Dim vis_form As VersionIsCurrent = Nothing
        Try
            'jestli tam je novy updater, tak ho tak nahrajeme
            If File.Exists(My.Settings.MEupdaterPathLatest) Then
                ' A newer updater binary overwrites the current one before the version check, so
                ' the updater launched below is the latest one on disk.
                File.Copy(My.Settings.MEupdaterPathLatest, My.Settings.MEupdaterPath, True)
            End If

            sVersion = funkce.CheckVersion()

            ' An empty version string ends the check with no message.
            If sVersion = "" Then
                Exit Sub
            End If

            ' When the online version is newer, the updater is started and this form closes. If
            ' the updater file is missing, nothing is shown and the method just returns.
            If funkce.OnlineVerzeJeNovejsi(sVersion) Then
                If File.Exists(My.Settings.MEupdaterPath) Then
                    Process.Start(My.Settings.MEupdaterPath)
                    Me.Close()
                End If
                Exit Sub
            Else
                vis_form = New VersionIsCurrent
                vis_form.Show()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
#End Region

End Class
