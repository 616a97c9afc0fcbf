' Form1 is the main window. On load it restores settings and the language and opens any file
' passed on the command line; on closing it confirms pending changes and saves the window position
' and size. Selecting a file reads its metadata into MData and fills the tag combobox and preview
' from it. Export writes that metadata as text or XML. Tag additions and removals are not applied
' at once; they are recorded in SeznamZmen. Zmeny recomputes which controls are enabled from the
' file list and SeznamZmen. MDXML must exist before any message lookup, so Form1_Load creates it
' first.
Imports System.Xml

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' CleanUp runs before the settings are saved. Any exception from saving settings is ignored,
    ''' so a settings failure never stops the window from closing.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CleanUp()
        Try
            My.Settings.MainWindowLocation = Me.Location
            My.Settings.MainWindowSize = Me.Size
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' MDXML is created and loaded before SetLanguage and every later Get_MessagesByID call. If
    ''' SetLanguage returns True, the designer controls are disposed and rebuilt by
    ''' InitializeComponent, so every step below works on the rebuilt controls.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MDXML = New MDXMLclass
        MDXML.LoadData()
        If SetLanguage() Then
            If Not components Is Nothing Then components.Dispose()
            Me.Controls.Clear()
            Me.InitializeComponent()
        End If

        wb.Navigate(funkce.GetWorkdir() & "\" & My.Settings.LocalHelp)
        basicWindow = Me
        quick_finder = New quick_finder

        ' EXIFtypes maps each of the eight EXIFtype values to the type name shown to the user.
        With EXIFtypes
            .Add(EXIFtype.ETByte, "Byte")
            .Add(EXIFtype.ETAscii, "ASCII")
            .Add(EXIFtype.ETShort, "Short")
            .Add(EXIFtype.ETlong, "Long")
            .Add(EXIFtype.ETrational, "Rational")
            .Add(EXIFtype.ETundefined, "Undefined")
            .Add(EXIFtype.ETslong, "SLong")
            .Add(EXIFtype.ETsrational, "SRational")
        End With
        TitulekOkna()
        funkce.UpdateRecentFiles()

        nahled.BackColor = My.Settings.PreviewBackgroundColor
        ChangeMode(My.Settings.AdvancedMode)


        ' Element 0 of GetCommandLineArgs is the program path, so element 1 is the first real
        ' argument, for example a picture opened with the program from the shell.
        If (System.Environment.GetCommandLineArgs().Length > 1) Then
            Me.OtevritSouborZParametru(System.Environment.GetCommandLineArgs()(1))
        End If

        ' The saved location is used only if both coordinates are strictly positive and inside the
        ' primary screen's working area. For example, (0, 100), or a point right of the primary
        ' screen's right edge, falls back to (25, 25).
        If Not My.Settings.MainWindowLocation.IsEmpty And My.Settings.MainWindowLocation.X > 0 And My.Settings.MainWindowLocation.X < My.Computer.Screen.WorkingArea.Right And My.Settings.MainWindowLocation.Y > 0 And My.Settings.MainWindowLocation.Y < My.Computer.Screen.WorkingArea.Bottom Then
            Me.Location = My.Settings.MainWindowLocation
        Else
            Me.Location = New Point(25, 25)
        End If
        ' The size is restored whenever it is not empty, with no check against the screen.
        If Not My.Settings.MainWindowSize.IsEmpty Then
            Me.Size = My.Settings.MainWindowSize
        End If

    End Sub


    ''' <summary>A copy of the picture in the stream, so that it still draws after the stream is closed.</summary>
    Private Shared Function FullImage(ByVal stream As System.IO.Stream) As Bitmap
        Using img As Image = System.Drawing.Image.FromStream(stream)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>
    ''' Loads the file at path s. Its metadata goes into MData, a preview goes into nahled, and the
    ''' tag combobox is rebuilt. The file is opened separately as a stream, because FullImage
    ''' decodes the whole picture from that stream.
    ''' </summary>
    Private Sub NacteniDat(ByVal s As String)
        Dim penize As Boolean = False

        Dim plnyObrazek As Bitmap = Nothing
        Dim nahledObrazek As Image = Nothing
        Dim stream As System.IO.Stream = Nothing


        Dim mdrowext As ItemData = Nothing


        ' An empty path returns before MData is cleared, so the previous file's tags stay in
        ' place.
        If s = "" Then Exit Sub
        Me.MData.Clear()

        Cursor.Current = Cursors.WaitCursor
        Me.GroupedComboBox1.DisplayMember = "text"
        StatusBar.Text = MDXML.Get_MessagesByID(67)
        ' DoEvents lets the status text paint before the slower metadata read begins.
        My.Application.DoEvents()


        Dim ifErr As System.Exception
        Dim ImageMetadata As New EXIFeditor.Metadata(s, MDXML.GetMetadataDatatable)
        ImageMetadata.ReadAllMetadata()
        Me.MData = ImageMetadata.y


        ' If the file cannot be opened, the method returns with MData already replaced. The tag
        ' list and preview are not refreshed in that case.
        Try
            stream = New System.IO.FileStream(s, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            ifErr = ex
        End Try
        If stream Is Nothing Then
            Exit Sub
        End If


        ' GetThumnailImage is asked for a thumbnail within 300 by 200. That thumbnail is shown
        ' only when the full-picture setting is off.
        nahledObrazek = EXIFeditor.Metadata.GetThumnailImage(s, False, 300, 200)
        If My.Settings.ShowFullPictureInPreview Then
            Try
                If plnyObrazek Is Nothing Then plnyObrazek = FullImage(stream)
                nahled.Image = plnyObrazek
            Catch ex As Exception
                ' As below: a file that does not decode may be dropped from the list.
                If MsgBox(String.Format(MDXML.Get_MessagesByID(90), s, ex.Message), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, MDXML.Get_MessagesByID(31)) = MsgBoxResult.Yes Then
                    ' RemoveAt uses filelist.SelectedIndex, which matches the file being loaded
                    ' when the call comes through LoadImageData.
                    filelist.Items.RemoveAt(filelist.SelectedIndex)
                End If
            End Try
        Else

            ' When no thumbnail is returned, the whole picture is decoded from the stream instead.
            If nahledObrazek Is Nothing Then

                Try
                    If plnyObrazek Is Nothing Then plnyObrazek = FullImage(stream)
                    nahled.Image = plnyObrazek
                Catch ex As Exception
                    Dim ifErr1 As System.Exception = ex

                    If MsgBox(String.Format(MDXML.Get_MessagesByID(90), s, ifErr1.Message), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, MDXML.Get_MessagesByID(31)) = MsgBoxResult.Yes Then
                        filelist.Items.RemoveAt(filelist.SelectedIndex)
                    End If
                End Try

            Else
                nahled.Image = nahledObrazek
            End If
        End If

        ' Closing the stream leaves the preview intact, since FullImage returned an independent
        ' bitmap.
        stream.Close()
        ZobrazeniTaguVComboboxu()
        ' Sorted is set after filling, so the combobox orders the ItemData entries by their
        ' display text.
        GroupedComboBox1.Sorted = True

        Cursor.Current = Cursors.WaitCursor
        GroupedComboBox1.Focus()
        FullQPreview.Visible = My.Settings.ShowFullPictureInPreview


        ' penize is True when a current file name exists. Zmeny later sets
        ' ExportimportToolStripMenuItem from the file-list count instead.
        penize = Not funkce.GetCurrentFileName().Equals("")
        info_btn.Enabled = penize
        ExportimportToolStripMenuItem.Enabled = Not penize
        If nahled.Image Is Nothing Then
            StatusBar.Text = MDXML.Get_MessagesByID(6)
        End If
        StatusBar.Text = ""

    End Sub
    ''' <summary>
    ''' Rebuilds the combobox from MData. With FilterON, a row is kept when its Name or TagClass
    ''' contains quick_finder.Filtr, ignoring case; for example, the filter "gps" keeps every row
    ''' whose class includes "GPS". The status bar then shows the item count, with a different
    ''' message for the filtered and unfiltered cases.
    ''' </summary>
    Private Sub ZobrazeniTaguVComboboxu()

        Dim lboxitem As ItemData = Nothing
        Dim o As EXIFeditor.Metadata.MD_row
        GroupedComboBox1.Items.Clear()

        For Each o In Me.MData.Values

            If FilterON Then
                If o.Name.ToLower.Contains(quick_finder.Filtr.ToLower) Or o.TagClass.ToLower.Contains(quick_finder.Filtr.ToLower) Then

                    lboxitem = New ItemData(o)
                    Me.GroupedComboBox1.Items.Add(lboxitem)

                End If
            Else

                lboxitem = New ItemData(o)
                Me.GroupedComboBox1.Items.Add(lboxitem)
            End If


        Next
        If FilterON Then
            StatusBar.Text = String.Format(MDXML.Get_MessagesByID(177), GroupedComboBox1.Items.Count)
        Else
            StatusBar.Text = String.Format(MDXML.Get_MessagesByID(178), GroupedComboBox1.Items.Count)
        End If


    End Sub

    ''' <summary>
    ''' The en flag only drives the tag editing controls. The GPS-related items follow
    ''' ContainsGPS(MData), so they can be enabled even when en is False.
    ''' </summary>
    Private Sub PovolitPrvky(ByVal en As Boolean)
        GroupedComboBox1.Enabled = en
        Me.AddANewTagToolStripMenuItem.Enabled = en
        Me.RemoveTagToolStripMenuItem.Enabled = en
        Dim gps As Boolean = EXIFeditor.Metadata.ContainsGPS(Me.MData)
        ExportToGoogleKMLToolStripMenuItem.Enabled = gps
        FindInGoogleEarthToolStripMenuItem.Enabled = gps
        ShowInApplicationToolStripMenuItem.Enabled = gps
        ShowInBrowserToolStripMenuItem.Enabled = gps
        ToolStripSplitButton5.Enabled = gps

    End Sub
    ''' <summary>
    ''' Builds an HTML report of MData through FillInfoHTML and shows it in the browser tab. If
    ''' CreateReport returns an empty name, nothing changes. Any exception ends up as status bar
    ''' text.
    ''' </summary>
    Private Sub InfoView()

        Dim strFileName As String = funkce.GetCurrentFileName()
        If strFileName = "" Then Exit Sub

        Dim S As String = ""
        Try
            Dim FIHtml As New FillInfoHTML(Me.MData, strFileName)
            Dim FileName As String = FIHtml.CreateReport()
            If Not FileName = "" Then
                TabControl1.SelectedTab = tab_browser
                wb.Navigate(FileName)
            End If
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Needs both a selected list entry and an existing file. The preview window is shown modally
    ''' and disposed once it closes.
    ''' </summary>
    Private Sub VelkyNahled()

        If filelist.SelectedItem Is Nothing Then Exit Sub
        Dim NahledOkno As LargePreview
        Dim s As String = funkce.GetCurrentFileName()
        If Not System.IO.File.Exists(s) Then Exit Sub
        NahledOkno = New LargePreview
        With NahledOkno
            .FileName = s
            .ShowDialog(Me)
            .Dispose()
        End With

    End Sub
    ''' <summary>
    ''' RadioButton1 selects export, and any other choice selects import. Nothing happens unless the
    ''' dialog returns OK.
    ''' </summary>
    Private Sub EIDialog()

        Dim ExportImportDialog As New ExportImportDialog
        If ExportImportDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If ExportImportDialog.RadioButton1.Checked Then
                ExportEXIF()
            Else
                ImportEXIF()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A ".xml" extension, in any case, goes to Export2XML. Any other extension gets a
    ''' semicolon-separated text file with header and footer lines taken from MDXML messages.
    ''' </summary>
    Private Sub ExportEXIF()
        Dim SFD As New SaveFileDialog
        Dim soubor As System.IO.StreamWriter
        With SFD
            .Filter = MDXML.Get_MessagesByID(7)
            .OverwritePrompt = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim s As String = .FileName
                If System.IO.Path.GetExtension(s).ToLower = ".xml" Then
                    Export2XML(s)
                Else
                    ' Encoding.Default writes in the system's default code page, and False
                    ' overwrites an existing file.
                    soubor = New System.IO.StreamWriter(s, False, System.Text.Encoding.Default)
                    soubor.WriteLine(MDXML.Get_MessagesByID(8) & s & MDXML.Get_MessagesByID(9) & Application.ProductName)
                    soubor.WriteLine(MDXML.Get_MessagesByID(10))
                    soubor.WriteLine()
                    soubor.WriteLine(MDXML.Get_MessagesByID(12))
                    Dim d As EXIFeditor.Metadata.MD_row
                    For Each d In Me.MData.Values

                        ' Each line is TagClass;Tag;Name;Type;Value, with the raw Value and not
                        ' GetStringValue, except for an array (bytes, GPS parts), which & cannot
                        ' join to text.
                        soubor.WriteLine(d.TagClass & ";" & d.Tag & ";" & d.Name & ";" & d.Type & ";" & If(TypeOf d.Value Is Array, EXIFeditor.Metadata.GetStringValue(d), d.Value))
                    Next
                    soubor.WriteLine(MDXML.Get_MessagesByID(11))
                    soubor.Close()
                    StatusBar.Text = MDXML.Get_MessagesByID(13) & s
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Writes one XML document with a root element named by settings and a version attribute, and
    ''' one file element per exported picture. The scope dialog decides between every file in
    ''' filelist and only the current file. If the dialog is cancelled, the status bar shows message
    ''' 53 and no file is written.
    ''' </summary>
    Private Sub Export2XML(ByVal fn As String)
        'vyexportuje EXIF data do xml

        Dim xmltw As Xml.XmlTextWriter = Nothing
        Dim eesf As ExportExif_soubory
        Dim flag_All_Files As Boolean = False
        eesf = New ExportExif_soubory
        Try

            If eesf.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                flag_All_Files = eesf.RadioButton1.Checked
                eesf = Nothing
                ' The XmlTextWriter opens the target file as soon as it is constructed, so only after
                ' the user picks a scope.
                xmltw = New Xml.XmlTextWriter(fn, System.Text.Encoding.UTF8)
                With xmltw
                    .Formatting = Xml.Formatting.Indented
                    .Indentation = 4
                    .WriteStartDocument()
                    .WriteComment(MDXML.Get_MessagesByID(8) & fn & MDXML.Get_MessagesByID(9) & Application.ProductName)
                    .WriteStartElement(My.Settings.XML_export_root_title)
                    .WriteAttributeString("version", My.Settings.XML_export_version)
                    If flag_All_Files Then
                        Dim item As ComboboxItem_ex
                        ' Each file is read again from disk by ZapsatXMLJednohoSouboru; MData is
                        ' not used here, so edits still in SeznamZmen are not exported.
                        For Each item In filelist.Items
                            ZapsatXMLJednohoSouboru(xmltw, item.Hodnota)
                        Next

                    Else
                        ZapsatXMLJednohoSouboru(xmltw, funkce.GetCurrentFileName())
                    End If

                    .WriteEndElement()
                    .WriteEndDocument()
                    .Flush()
                    .Close()
                End With

                StatusBar.Text = MDXML.Get_MessagesByID(13) & fn
            Else
                StatusBar.Text = MDXML.Get_MessagesByID(53)

            End If

        Catch ex As Exception
            ' The Finally below closes the writer on this path too, so the target file is released
            ' after a failure.
            StatusBar.Text = ex.Message

        Finally
            If xmltw IsNot Nothing Then xmltw.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the metadata of fn afresh, then writes a file element with one Tag child per row,
    ''' carrying ID, Class, Name, Type and Value attributes. Exceptions are swallowed, so a file
    ''' whose metadata cannot be read is left out of the export without any message.
    ''' </summary>
    Private Sub ZapsatXMLJednohoSouboru(ByRef xmltw As Xml.XmlTextWriter, ByVal fn As String)
        Dim exm As EXIFeditor.Metadata
        exm = New EXIFeditor.Metadata(fn)
        Dim d As EXIFeditor.Metadata.MD_row
        d = Nothing
        Dim EXIF_Hash As New Hashtable
        Try
            exm.ReadAllMetadata()
            EXIF_Hash = exm.y
            With xmltw

                .WriteStartElement("file")
                .WriteAttributeString("filename", fn)
                For Each d In EXIF_Hash.Values
                    .WriteStartElement("Tag")
                    .WriteAttributeString("ID", d.Tag)
                    .WriteAttributeString("Class", d.TagClass)
                    .WriteAttributeString("Name", d.Name)
                    .WriteAttributeString("Type", d.Type)
                    ' The XML Value goes through GetStringValue, whereas the text export writes
                    ' d.Value directly unless it is an array.
                    .WriteAttributeString("Value", EXIFeditor.Metadata.GetStringValue(d))
                    .WriteEndElement()
                Next
                .WriteEndElement()
            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Accepts only the JPG, JPEG, TIF, TIFF and PNG extensions, compared after ToUpper, so
    ''' "a.Jpeg" passes. Paths already listed are skipped. When the list holds exactly one item
    ''' after an add, it is selected, which raises SelectedIndexChanged and loads that file.
    ''' </summary>
    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim fileExt As String, Filename As String


        For Each Filename In e.Data.GetData(DataFormats.FileDrop)

            fileExt = System.IO.Path.GetExtension(Filename).ToUpper

            If fileExt = ".JPG" Or fileExt = ".JPEG" Or fileExt = ".TIF" Or fileExt = ".TIFF" Or fileExt = ".PNG" Then
                If Not Me.ExistujeVSeznamu(Filename) Then
                    Me.filelist.Items.Add(New ComboboxItem_ex(System.IO.Path.GetFileName(Filename), Filename))
                End If
                If Me.filelist.Items.Count = 1 Then
                    Me.filelist.SelectedIndex = 0
                End If

            End If

        Next

        ToolStripButton9.Enabled = Not filelist.Items.Count.Equals(0)
        ToolStripButton10.Enabled = Not filelist.Items.Count.Equals(0)

        SeznamFotekUpdate()
        Zmeny()
    End Sub

    Private Sub Form1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        ' Every drag is accepted as a copy; the file filtering happens only on drop.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

    End Sub

    ''' <summary>
    ''' Shortcuts work only with Ctrl held. Ctrl+O also refreshes the photo list after opening.
    ''' </summary>
    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If Not e.Control Then Exit Sub
        Select Case e.KeyCode
            Case Keys.M
                CopyMetadataBetween2Photos()
            Case Keys.E
                EIDialog()
            Case Keys.G
                GPSwrite()
            Case Keys.I
                InfoView()
            Case Keys.N
                VelkyNahled()
            Case Keys.O
                OtevritSoubor()
                SeznamFotekUpdate()
            Case Keys.P
                Options()
            Case Keys.S
                SaveChanges()
            Case Keys.Q
                Add2ChangesQueue()
            Case Keys.W
                Process.Start(My.Settings.Homepage)
            Case Keys.A
                OpenAdvancedFeatures()
        End Select
    End Sub

    ''' <summary>
    ''' Each call creates a new About window and shows it modelessly.
    ''' </summary>
    Private Sub SysInfo()
        AboutWindow = New About
        With AboutWindow
            .Show()

        End With
    End Sub


    ''' <summary>
    ''' Opens NewExifTag and records the returned row as a change, with Nothing as the old value and
    ''' ValueNew as the new one. TagVSeznamuZmen returns -1 when the tag number is not yet in
    ''' SeznamZmen; otherwise the earlier entry with the same tag number is replaced, so each tag
    ''' has at most one pending addition. The combobox selection is restored after the refresh.
    ''' </summary>
    Private Sub AddTag()

        Dim EXIF_Hash_Data As New ArrayList 'zpocátecní obsah v HEXA formátu
        Dim RowToAdd As EXIFeditor.Metadata.MD_row 'Data ktera se maji pridat
        Dim TagNew As NewExifTag
        Dim rowSeznamZmen As EXIFeditor.PopisZmen = Nothing
        Dim find_index As Integer = 0
        Dim ComboIndex As Integer = GroupedComboBox1.SelectedIndex

        Cursor.Current = Cursors.WaitCursor
        TagNew = New NewExifTag
        If TagNew.ShowDialog = Windows.Forms.DialogResult.OK Then

            RowToAdd = TagNew.AddNewTag

            rowSeznamZmen = New EXIFeditor.PopisZmen(RowToAdd.Tag, RowToAdd.TagClass & "." & RowToAdd.Name, RowToAdd.Type, Nothing, RowToAdd.ValueNew, Nothing)

            find_index = TagVSeznamuZmen(RowToAdd.Tag)

            'Zkontroluje jestli už není v SeznamZmen současní tag přidán, pokud ano, bude změněn, jinak bude přidán
            If find_index = -1 Then
                SeznamZmen.Add(rowSeznamZmen)
            Else
                SeznamZmen(find_index) = rowSeznamZmen
            End If

            ZobrazitZmeny()
            Zmeny()
            GroupedComboBox1.SelectedIndex = ComboIndex

            StatusBar.Text = MDXML.Get_MessagesByID(4)
        End If
    End Sub
    ''' <summary>
    ''' Enabled states come only from the file-list count and the SeznamZmen count. Because
    ''' LoadImageData calls this after PovolitPrvky, the add and remove tag items end up following
    ''' the file-list count. In advanced mode the title also includes the queue count.
    ''' </summary>
    Private Sub Zmeny()
        OpenChangesBtn.Enabled = (filelist.Items.Count > 0)
        Commit_btn.Enabled = (SeznamZmen.Count > 0)
        CommitChangesToolStripMenuItem.Enabled = (SeznamZmen.Count > 0)
        Commit_btn.Enabled = (SeznamZmen.Count > 0)
        UndoToolStripMenuItem.Enabled = (SeznamZmen.Count > 0)
        UndoToolStripMenuItem.Enabled = (SeznamZmen.Count > 0)
        ToolStripButton13.Enabled = SeznamZmen.Count > 0
        info_btn.Enabled = filelist.Items.Count > 0
        ExportimportToolStripMenuItem.Enabled = filelist.Items.Count > 0
        ToolStripDropDownButton1.Enabled = filelist.Items.Count > 0
        af_btn.Enabled = filelist.Items.Count > 0
        ToolStripSplitButton5.Enabled = filelist.Items.Count > 0
        AddANewTagToolStripMenuItem.Enabled = filelist.Items.Count > 0
        RemoveTagToolStripMenuItem.Enabled = filelist.Items.Count > 0

        Label7.Text = String.Format(MDXML.Get_MessagesByID(66), SeznamZmen.Count)
        OpenToolStripMenuItem1.Enabled = filelist.Items.Count > 0
        LoadToolStripMenuItem.Enabled = filelist.Items.Count > 0
        SaveToolStripMenuItem.Enabled = filelist.Items.Count > 0
        RemoveToolStripMenuItem2.Enabled = (filelist.Items.Count > 0) And (queue_list_xp.SelectedItems.Count = 1)
        If My.Settings.AdvancedMode Then
            Text = String.Format(MDXML.Get_MessagesByID(63), My.Application.Info.ProductName, filelist.Items.Count, queue_list_xp.Items.Count)
        Else
            Text = String.Format(MDXML.Get_MessagesByID(94), My.Application.Info.ProductName, filelist.Items.Count)
        End If

    End Sub
    ''' <summary>
    ''' Records the selected row as a removal, with its current Value as the old value and Nothing
    ''' as the new one. Unlike AddTag, it appends without looking for an existing entry, so removing
    ''' the same tag twice adds two entries.
    ''' </summary>
    Private Sub RemoveTag()
        Dim RowToAdd As EXIFeditor.Metadata.MD_row 'Data ktera se maji pridat
        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub
        Try
            RowToAdd = CType(GroupedComboBox1.SelectedItem, ItemData).METAROW
            Dim rowSeznamZmen As EXIFeditor.PopisZmen
            rowSeznamZmen = New EXIFeditor.PopisZmen(RowToAdd.Tag, RowToAdd.TagClass & "." & RowToAdd.Name, RowToAdd.Type, RowToAdd.Value, Nothing, Nothing)
            SeznamZmen.Add(rowSeznamZmen)

            ZobrazitZmeny()
        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try

        Zmeny()
    End Sub

    ''' <summary>
    ''' Closing is allowed only when SeznamZmen is empty or the user answers Yes; any other answer
    ''' cancels it.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If SeznamZmen.Count = 0 Then Exit Sub
        If MsgBox(MDXML.Get_MessagesByID(26), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, MDXML.Get_MessagesByID(25)) <> MsgBoxResult.Yes Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Returns early when the current file does not exist. Otherwise the file is loaded, the
    ''' controls are enabled and updated, and the status bar ends on the file information, replacing
    ''' the text NacteniDat left.
    ''' </summary>
    Private Sub LoadImageData()

        Dim CurrentFileName As String = funkce.GetCurrentFileName

        If Not System.IO.File.Exists(CurrentFileName) Then Exit Sub
        NacteniDat(CurrentFileName)
        If CurrentFileName.Length = 0 Then
            PovolitPrvky(False)
        Else

            PovolitPrvky(True)
        End If
        Zmeny()
        StatusBar.Text = funkce.GetFileInfo(CurrentFileName)
    End Sub

    Private Sub filelist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles filelist.SelectedIndexChanged
        LoadImageData()
    End Sub


    ''' <summary>
    ''' The title is message 28, followed by " - name" when a name is given. Zmeny also rewrites
    ''' Text, so the last caller decides the title.
    ''' </summary>
    Private Sub TitulekOkna(Optional ByVal OpenedFileName As String = "")
        Me.Text = MDXML.Get_MessagesByID(28)
        If OpenedFileName <> "" Then
            Me.Text += String.Format(" - {0}", OpenedFileName)

        End If
    End Sub
    ''' <summary>
    ''' True asks for confirmation, showing the file count, then clears the files, funkce.SeznamZmen
    ''' and the queue. False removes only the selected file, and clears funkce.SeznamZmen once the
    ''' list is empty. Both paths reset the tag list, the preview logo and the two text boxes.
    ''' </summary>
    Private Sub ClearFileList(ByVal OdstranitVsechny As Boolean)

        Try
            If OdstranitVsechny Then
                If MsgBox(String.Format(MDXML.Get_MessagesByID(36), Me.filelist.Items.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, MDXML.Get_MessagesByID(25)) <> MsgBoxResult.Yes Then

                    Exit Sub
                End If

                Me.filelist.Items.Clear()
                funkce.SeznamZmen.Clear()
                Me.queue_list_xp.Items.Clear()

            Else
                Dim SelectedFileItem As Object
                SelectedFileItem = filelist.SelectedItem
                Me.filelist.Items.Remove(SelectedFileItem)
                Me.filelist.Update()
                If Me.filelist.Items.Count = 0 Then
                    funkce.SeznamZmen.Clear()
                End If
            End If
            GroupedComboBox1.Items.Clear()

            Me.nahled.Image = My.Resources.me_logo_final2

            TextBox3.Text = ""
            TextBox4.Text = ""

            Me.Zmeny()

            Me.TitulekOkna()

        Catch ex As Exception
            StatusBar.Text = ex.Message
        End Try

        Me.ToolStripButton9.Enabled = Not Me.filelist.Items.Count.Equals(0)
        Me.ToolStripButton10.Enabled = Not Me.filelist.Items.Count.Equals(0)

    End Sub

    ''' <summary>
    ''' Pads a value to two digits: 7 becomes "07", while 12 stays "12".
    ''' </summary>
    Private Function NulaPred(ByVal Val As Integer) As String
        NulaPred = CType(Val, String)
        If CInt(NulaPred) < 10 Then
            NulaPred = "0" & NulaPred
        End If

    End Function


End Class
