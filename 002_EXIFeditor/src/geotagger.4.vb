' Handles the geotagger form's user actions: loading photos and GPX track files, listing tracks in
' gpstree, placing a map marker, assigning positions to photos, and writing GPS and place tags
' back into the image files. Photo state lives in the rows of files_dt, and each row carries a
' PhotoInfo whose IsChanged flag marks it for saving. SaveGPS rewrites only those rows and clears
' the flag when a write succeeds. The map is rendered again through CreateAndLoadHTML after
' CenterCoord, MarkerExists or ShowInitialHelp change. Grid clicks enable map and preview commands
' from the selected row and the marker state, and hover events show popups that the leave event
' hides and disposes.
Imports EXIFeditor.Metadata
Imports System.Windows.Forms.ListViewItem
Imports System.IO
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports GMap.NET.Internals

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    'drzi pozici stredu vyrezu mapy
    'obsahuje udaje o poloze ukazatele. Pokud je hodnota Nothing, pak zadny ukazatel neni umistena


    ''' <summary>
    ''' Vrati informace o pocasi v html kodu pro baloon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetWeatherInfoBaloon() As String
        ' Every exception is swallowed and whatever s holds at that moment is returned: empty if
        ' the resource read failed, or a partly filled template if a later Replace threw.
        Dim s As String = ""
        Dim e As String = ""

        Try
            'Pokud ma byt pocasi zobrazovano, pak vrati informace, jinak vrati prazdny retezec a neprovadi dalsi prevod
            If Not ShowWeather Then Return ""

            ' The template from the resources contains %NAME% tokens. Each Replace substitutes
            ' every occurrence of one token, so a weather value that itself contained a later
            ' token would be substituted again.
            s = My.Resources.WeatherInfoBaloon
            ' The icon token always receives this fixed path string, not a value taken from
            ' WeatherInfo.
            s = s.Replace("%WEATHERICON_URL%", "c://temp//w.png")
            s = s.Replace("%TEMPERATURE%", WeatherInfo.Temperature)
            s = s.Replace("%HUMIDITY%", WeatherInfo.Humidity)
            s = s.Replace("%WIND%", WeatherInfo.Wind)
            s = s.Replace("%CLOUDS%", WeatherInfo.Clouds)
            s = s.Replace("%CONDITION%", WeatherInfo.Condition)
            s = s.Replace("%WEATHERDATE%", WeatherInfo.WeatherDate)
            s = s.Replace("%STATIONNAME%", WeatherInfo.StationName)
            ' Double quotes become &quot; and CR/LF are stripped, so the returned markup is one
            ' line with no raw double quote.
            s = s.Replace("""", "&quot;")
            s = s.Replace(Chr(13), "")
            s = s.Replace(Chr(10), "")

        Catch ex As Exception

        End Try

        Return s

    End Function

#Region "Events"
    ''' <summary>
    ''' The map is rendered again around the unchanged CenterCoord each time the browser control
    ''' changes size.
    ''' </summary>
    Private Sub WebBrowser1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.Resize
        'zobrazuje html
        CreateAndLoadHTML(CenterCoord, False)

    End Sub


    ''' <summary>
    ''' Prida ukazatal do stredu mapy
    ''' </summary>
    ''' <param name="sender">toolstripbutton</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'prida ukazatel do stredu mapy
        MarkerExists = True
        ' The three components are copied one at a time, so the marker keeps the values the center
        ' had at the moment of the click.
        MarkerPosition.Latitude = CenterCoord.Latitude
        MarkerPosition.Longitude = CenterCoord.Longitude
        MarkerPosition.Altitude = CenterCoord.Altitude
        ' MarkerExists is already True when the map is rendered. DataGridView2_CellContentClick
        ' reads the same flag to enable the assign commands.
        CreateAndLoadHTML(CenterCoord, False)

    End Sub


    ''' <summary>
    ''' Zobrazi vybranou fotku na mape
    ''' </summary>
    ''' <param name="sender">toolstripmenuitem</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub ShowOnMapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowOnMapToolStripMenuItem.Click
        ' The menu item and ShowOnMapBtn share ShowOnMap, so both act on the first selected grid
        ' row.
        ShowOnMap()

    End Sub

    ''' <summary>
    ''' zobrazi napovedu
    ''' </summary>
    ''' <param name="sender">Me</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'zobrazi napovedu
        ShowInitialHelp = True
        ' The flag is set before the call so that it is already True when CreateAndLoadHTML runs
        ' for the current center.
        CreateAndLoadHTML(CenterCoord, False)

    End Sub


    ''' <summary>
    ''' SetGPS2Item is called on every row of files_dt, including rows that already have
    ''' coordinates. ToolStripMenuItem7_Click is the variant that skips those rows.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        'prida do vsech polozek seznamu souboru gps
        For Each dr As GPS_files.filesRow In files_dt.Rows
            SetGPS2Item(dr)
        Next

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        'prida do vybranych polozek gps
        Dim px As PhotoInfo
        For Each dr As GPS_files.filesRow In files_dt.Rows
            ' The Try is inside the loop, so a row whose photoinfo cannot be cast is skipped and
            ' the remaining rows are still processed.
            Try
                px = CType(dr.photoinfo, PhotoInfo)
                ' A photo counts as having no position only when both values are exactly 0. For
                ' example, 0 / 15.2 is left untouched, while 0 / 0 is assigned.
                If px.Latitude = 0 And px.Longitude = 0 Then SetGPS2Item(dr)

            Catch ex As Exception

            End Try
        Next

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'natahne dialog s nastavenim
        Dim frm As New geotagger_options
        ' The call blocks until the options dialog closes, so TimezoneHasBeenChanged is read only
        ' after the user is done.
        frm.ShowDialog(Me)

        'zkusi reloadovat gpx a prepocitat data
        If frm.TimezoneHasBeenChanged And gpxclass.GPXFilenamesLoaded.Count > 0 Then
            ' The yes/no question is asked only when the timezone setting changed and at least one
            ' GPX file is already loaded. With no GPX files there is nothing to recompute.
            If MsgBox(MDXML.Get_MessagesByID(134, ""), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ReloadGPX()

            End If

        End If

        ' The preferences are shown again whether or not the GPX data was reloaded. The dialog is
        ' disposed only after its flag has been read.
        ZobrazPredvolby()
        frm.Dispose()

    End Sub

    Private Sub save_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save_btn.Click
        ' Both the button and any other caller go through SaveGPS, which first asks which
        ' attributes to write.
        SaveGPS()

    End Sub

    ''' <summary>
    ''' Ulozi GPS data zmenenych fotografii
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveGPS()
        ' This prefix is joined with each GPS tag name, for example "EXIF.GPSInfo." &
        ' "GPSLatitude" gives "EXIF.GPSInfo.GPSLatitude".
        Const TAGCLASS As String = "EXIF.GPSInfo."
        Dim dr As GPS_files.filesRow
        Dim pozice As Integer = 1
        Dim PL As New PhotoInfo
        Dim ReturnLog As ArrayList
        Dim Exiftags As Hashtable = New Hashtable
        Dim exf As Metadata = Nothing
        Dim polozka As String = ""
        Dim zmeny() As PopisZmen = Nothing
        Dim LongZmeny As New ArrayList
        Dim LogComplete As String = ""
        Dim SaveFailed As Boolean = False
        Dim logbook As Metadata.Log
        Dim ExifLog As New ArrayList
        Dim x As String = ""

        Dim value As Object = Nothing
        Dim GPSRef As String = ""

        Dim frm As New geotagger_save
        Dim MojeNastaveni As geotagger_save.MySaveOptions = Nothing

        Dim cmbx As ComboBox = Nothing
        Dim lbl As Label = Nothing

        'Ziska udaje o tom, jake atributy budou aktualizovany
        If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then frm.Dispose() : Exit Sub

        'aktualizuje data v progressbaru
        With Me.progress
            .Minimum = 0
            ' Maximum counts every row, while the bar advances only for changed photos, so with
            ' unchanged rows the bar stops short of full.
            .Maximum = files_dt.Rows.Count
            .Step = 1
            .Value = 0
        End With

        Dim mdRow As MDXMLclass.metadataRow = Nothing
        Dim photoFileName As String = ""

        'ulozi vsechny zmenene polozky
        For Each dr In files_dt.Rows

            ' A single Try covers the whole row. An exception on any photo ends the entire save
            ' through the Catch below, and the rows after it are not processed.
            Try
                'nahraje data z gpsdatatable do phptoinfo. Pokud v nem nejsou zadna data, pak vrati prazdna data
                PL = dr.photoinfo

                ' -----------------------------------------------------------
                'informuje o vybrane fotografii
                Me.status.Text = Path.GetFileName(PL.Filename)
                Me.status.Image = My.Resources.Information16
                ' -----------------------------------------------------------

                If PL.IsChanged Then
                    ' Only photos flagged as changed are opened and rewritten. Unchanged rows just
                    ' update the status text.
                    photoFileName = PL.Filename
                    ' All existing metadata is read before the changes are built, so the write
                    ' works on the file's current tags.
                    exf = New EXIFeditor.Metadata(photoFileName, MDXML.GetMetadataDatatable)
                    exf.ReadAllMetadata()
                    Exiftags = exf.y

                    'projede vsechny polozky a vezme jen ty, ktere jsou zaskrtnuty a v poli je hodnota, ktera se ma ulozit
                    'zesouhlasi i typy dat

                    If frm(geotagger_save.myOptionName.Latitude).Checked Then
                        ' GetGPSRef receives the signed value with True for latitude. Longitude
                        ' below passes False.
                        polozka = GetGPSRef(PL.Latitude, True)

                        ' Each change is a PopisZmen holding a sequence string, the full tag name,
                        ' the type constant and the new value. The one-element array is only a
                        ' holder, and its element 0 is what gets queued. The reference tag is
                        ' queued before its value tag.
                        zmeny = New PopisZmen() {New PopisZmen("1", TAGCLASS & "GPSLatitudeRef", T_String, Nothing, polozka, "")}
                        ' LongZmeny is created once before the loop and must hold only the current
                        ' photo's changes. It is cleared after each write; otherwise the next
                        ' photo would receive this photo's tags as well.
                        LongZmeny.Add(zmeny(0))
                        ' GetGPSObject converts the decimal degrees into the rational form
                        ' expected by the T_GPSRational tag.
                        value = GetGPSObject(CType(PL.Latitude, Double))

                        zmeny = New PopisZmen() {New PopisZmen("2", TAGCLASS & "GPSLatitude", T_GPSRational, Nothing, value, "")}
                        LongZmeny.Add(zmeny(0))

                    End If

                    If frm(geotagger_save.myOptionName.Longitude).Checked Then
                        polozka = GetGPSRef(PL.Longitude, False)
                        zmeny = New PopisZmen() {New PopisZmen("3", TAGCLASS & "GPSLongitudeRef", T_String, Nothing, polozka, Nothing)}
                        LongZmeny.Add(zmeny(0))

                        value = GetGPSObject(CType(PL.Longitude, Double))
                        zmeny = New PopisZmen() {New PopisZmen("4", TAGCLASS & "GPSLongitude", T_GPSRational, Nothing, value, Nothing)}
                        LongZmeny.Add(zmeny(0))

                    End If

                    If frm(geotagger_save.myOptionName.Altitude).Checked Then
                        'uprava vysky
                        If PL.Altitude > 0 Then value = 0 Else value = 1
                        zmeny = New PopisZmen() {New PopisZmen("5", TAGCLASS & "GPSAltitudeRef", T_Byte, Nothing, CType(value, Byte), Nothing)}
                        LongZmeny.Add(zmeny(0))

                        ' The sign is carried by the reference tag, so the stored altitude is the
                        ' absolute value turned into a rational.
                        value = GetRationalFromDouble(Math.Abs(CType(PL.Altitude, Double)))
                        zmeny = New PopisZmen() {New PopisZmen("6", TAGCLASS & "GPSAltitude", T_Rational, Nothing, value, Nothing)}

                        LongZmeny.Add(zmeny(0))

                    End If

                    If frm(geotagger_save.myOptionName.NearestCity).Checked Then
                        'uprava nejblizsiho mesta
                        mdRow = MDXML.Get_Metadata_DataByID(frm(geotagger_save.myOptionName.NearestCity).SelectedID)(0)
                        ' GetZValue builds the change from that tag definition and the Geonames
                        ' nearest-place text stored on the photo.
                        LongZmeny.Add(GetZValue(mdRow, PL.GeonamesData.Nearest))

                    End If

                    If frm(geotagger_save.myOptionName.Country).Checked Then
                        'uprava zeme
                        mdRow = MDXML.Get_Metadata_DataByID(frm(geotagger_save.myOptionName.Country).SelectedID)(0)
                        ' The same pattern applies as for the nearest city, with the country text
                        ' and the tag chosen for Country.
                        LongZmeny.Add(GetZValue(mdRow, PL.GeonamesData.Country))

                    End If

                    If frm(geotagger_save.myOptionName.Region).Checked Then
                        'uprava regionu
                        mdRow = MDXML.Get_Metadata_DataByID(frm(geotagger_save.myOptionName.Region).SelectedID)(0)
                        ' The same pattern applies, with the region text and the tag chosen for
                        ' Region.
                        LongZmeny.Add(GetZValue(mdRow, PL.GeonamesData.Region))

                    End If

                    'zapise zmeny do souboru
                    ReturnLog = exf.ZapsatBezRekomprese(LongZmeny, False, Path.GetDirectoryName(photoFileName), "", System.Windows.Media.Imaging.TiffCompressOption.None)


                    'pokud se nejake tagy nepovedlo ulozit, pak vypise chybovou hlasku
                    LogComplete = funkce.LogComplete(ReturnLog)

                    ' An empty combined log means every queued tag was written.
                    If LogComplete = "" Then
                        'Zmeny se podarilo ulozit
                        dr.status_img = GetPictureStatus(StatusIcon.Saved)
                        dr.log = "OK"

                        ' The flag is cleared and the PhotoInfo is stored back into the row, so
                        ' the next save skips this photo. After a failure the flag stays set and a
                        ' later save tries the photo again.
                        PL.IsChanged = False
                        dr.photoinfo = PL

                    Else
                        'Zmeny se NEpodarilo ulozit
                        SaveFailed = True
                        dr.status_img = GetPictureStatus(geotagger.StatusIcon.ErrorOnSave)
                        dr.log = LogComplete

                    End If

                    'na zaver vymaze seznamy
                    LongZmeny.Clear()
                    polozka = Nothing
                    Exiftags.Clear()
                    Exiftags = Nothing

                    progress.Value += 1
                    ' DoEvents lets the form repaint the progress bar and status text between
                    ' files.
                    My.Application.DoEvents()

                End If

            Catch ex As Exception
                Me.status.Image = My.Resources._16_message_warn
                Me.status.Text = ex.Message
                progress.Value = 0
                frm.Dispose()
                Exit Sub

            End Try

        Next

        'vymaze obsah progressbaru
        progress.Value = 0
        ' The dialog is disposed only after the loop, because every photo reads its checkboxes and
        ' selected IDs.
        frm.Dispose()

        'informuje o behu funkce
        If Not SaveFailed Then
            ' One failed photo is enough to show the warning message instead of the success
            ' message.
            Me.status.Image = My.Resources.Information16
            Me.status.Text = MDXML.Get_MessagesByID(4, "")
        Else
            Me.status.Image = My.Resources._16_message_warn
            Me.status.Text = MDXML.Get_MessagesByID(125, "")
        End If

    End Sub

    Private Function GetZValue(ByVal mdr As MDXMLclass.metadataRow, ByVal Value As String) As PopisZmen
        Dim Z As PopisZmen = Nothing

        Try
            ' The type name is compared in upper case, so "Comment" and "COMMENT" both take the
            ' comment branch, which passes the text through Metadata.GetCommentArray.
            If mdr.TagType.ToUpper = "COMMENT" Then
                'U komentare se pracuje tak, ze se vam bublina se vstupem pro zadani dat, do ktere zapisete text - ten se rozdeli na arrayl stringu po max 55 znacich.
                'slozeni tohoto pole se pouziva pro slozeni stringu, ale uklada se i to vstupni.
                Z = New PopisZmen(mdr.Tag, mdr.TagClass & "." & mdr.TagName, mdr.TagType, Nothing, EXIFeditor.Metadata.GetCommentArray(Value), Nothing)


            Else
                ' All other tag types receive the plain string together with the tag definition's
                ' own type.
                Z = New PopisZmen(mdr.Tag, mdr.TagClass & "." & mdr.TagName, mdr.TagType, Nothing, Value, Nothing)

            End If

        Catch ex As Exception

        End Try

        ' If building the change threw, for example because mdr is Nothing, Nothing is returned
        ' and the caller adds it to the change list as is.
        Return Z

    End Function

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        'otevre soubor s gpx daty
        Dim dlg As New OpenFileDialog
        With dlg
            .Multiselect = True
            .Filter = MDXML.Get_MessagesByID(77, "")
            ' Cancelling the dialog returns before any GPX state or tree node is touched.
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        For Each fname As String In dlg.FileNames
            'nastavi statusbar
            status.Text = String.Format(MDXML.Get_MessagesByID(135, ""), Path.GetFileName(fname))
            status.Image = Nothing
            'uvolni zpracovani win formulare
            My.Application.DoEvents()

            'Add new gpx
            With gpxclass
                ' The custom timezone values are copied into gpxclass before each file only when
                ' the custom setting is on. Otherwise gpxclass keeps whatever timezone state it
                ' already had.
                If My.Settings.geotagger_gpx_timezone_custom Then
                    .CustomTimezone = My.Settings.geotagger_gpx_timezone_custom
                    .CustomTimeZoneOffset = funkce.GetTimezoneOffset(Date.MinValue)
                    .CustomTimezoneDSTactive = My.Settings.geotagger_gpx_timezone_dst

                End If

                ' Each file is added to gpxclass and then only its own tree node is built, so
                ' nodes of earlier files stay in place.
                .AddGPX(fname)

            End With

            'Show data in treeview
            DisplayTracksInTree(fname)

        Next

        ' The selected GPX file name is reset after loading, so no file counts as selected.
        GPXFileLoaded = True
        GPXfilenameSelected = ""

        ' The panel caption is formatted with the number of files gpxclass now holds, which
        ' includes files loaded earlier.
        Me.Expando2.Text = String.Format(MDXML.Get_MessagesByID(137, ""), gpxclass.GPXFilesLoadedCount)
        status.Text = MDXML.Get_MessagesByID(82, "")
        status.Image = My.Resources.Information16

    End Sub


    ''' <summary>
    ''' The tree is not cleared here. One file node per key of GPXdata is appended to whatever
    ''' gpstree already holds.
    ''' </summary>
    Private Sub DisplayTracksInTree()
        For Each f As String In gpxclass.GPXdata.Keys
            DisplayTracksInTree(f)

        Next

    End Sub


    Private Sub DisplayTracksInTree(ByVal filename As String)

        Try
            ' The method returns when no GPX data is loaded. A filename that is absent from
            ' GPXdata throws at the indexer after its file node was added, and the Catch leaves
            ' that empty node and the wait cursor in place.
            If gpxclass.GPXdata.Count = 0 Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            ' Image indexes identify node kinds in the tree's image list: 0 for files, 1 for
            ' tracks, 2 for start, 3 for end and 4 for length and point count.
            Dim fileNode As New TreeNode(Path.GetFileName(filename), 0, 0)
            Dim NodeToAdd As TreeNode
            Dim track As New EXIFeditor.GPXUtilClass.GPXTrack
            Dim SortedList As New SortedList
            Dim N As TreeNode = Nothing

            ' The file node shows only the file name but keeps the full path in Tag. Track nodes
            ' keep their GPXTrack object in Tag.
            fileNode.Tag = filename
            gpstree.Nodes.Add(fileNode)

            With progress
                .Value = 0
                ' The bar runs from 0 to the number of tracks in this file and advances once per
                ' track.
                .Maximum = gpxclass.GPXdata(filename).Values.count
            End With

            For Each track In gpxclass.GPXdata(filename).Values
                'add main name node
                N = New TreeNode(track.Name, 1, 1)
                N.Tag = track
                fileNode.Nodes.Add(N)

                'add child nodes nodes
                NodeToAdd = New TreeNode(String.Format("{0} {1} {2}", MDXML.Get_MessagesByID(120, ""), gpxclass.TrackStartDate(track).ToShortDateString, gpxclass.TrackStartDate(track).ToShortTimeString), 2, 2)
                N.Nodes.Add(NodeToAdd)
                ' Math.Round uses round-half-to-even, so a track length of 1234.5 m is shown as
                ' 1234 m.
                NodeToAdd = New TreeNode(String.Format("{0} {1} m", MDXML.Get_MessagesByID(122, ""), Math.Round(gpxclass.GetTrackLength(track))), 4, 4)
                N.Nodes.Add(NodeToAdd)
                NodeToAdd = New TreeNode(String.Format("{0} {1}", MDXML.Get_MessagesByID(123, ""), track.TrackPoints.Count), 4, 4)
                N.Nodes.Add(NodeToAdd)
                NodeToAdd = New TreeNode(String.Format("{0} {1} {2}", MDXML.Get_MessagesByID(121, ""), gpxclass.TrackEndDate(track).ToShortDateString, gpxclass.TrackEndDate(track).ToShortTimeString), 3, 3)
                N.Nodes.Add(NodeToAdd)
                N = Nothing

                progress.Value += 1

            Next

            ' Refresh and DoEvents make the new nodes visible before the method returns.
            gpstree.Refresh()
            My.Application.DoEvents()

            'finished
            progress.Value = 0
            Cursor.Current = Cursors.Default
            GPXFileLoaded = True

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' AllPhotos is assigned first, then CreateListView rebuilds the grid.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        'Nahraje fotografie ze zadaneho adresare

        AllPhotos = GetAllPhotos()

        'Nahraje data o fotkach do datove tabulky
        CreateListView()

    End Sub

    Private Sub DataGridView2_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentDoubleClick
        'Zobrazi vybranou fotografii
        PreviewPhoto()

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        'pokud uzivatel zvoli fotografii, pak je mozne ji lokalizovat na mape

        Dim pi As New PhotoInfo
        Dim co As New Coordinate
        Dim drv As DataGridViewRow = Nothing
        Dim dr As GPS_files.filesRow = Nothing

        ' The assign commands follow MarkerExists even when no row is selected, because these
        ' lines run before the selection check.
        AssignToPointToolStripMenuItem.Enabled = MarkerExists
        AssignTopushpinBtn.Enabled = MarkerExists

        Try

            ' The preview commands are enabled exactly when at least one grid row is selected.
            ShowPictureToolStripMenuItem.Enabled = DataGridView2.SelectedRows.Count > 0
            PreviewPictureBtn.Enabled = DataGridView2.SelectedRows.Count > 0

            If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

            ' The grid is data-bound, so DataBoundItem is a DataRowView whose Row is the typed
            ' filesRow.
            drv = DataGridView2.SelectedRows(0)

            'Podle ID DGV zjisti datovy radek v datatable
            dr = CType(CType(drv.DataBoundItem, DataRowView).Row, GPS_files.filesRow)

            'Z radku datove tabulky nacte hodnoty pozice

            pi = dr.photoinfo
            co.Latitude = pi.Latitude
            co.Longitude = pi.Longitude

            ' The photo can be shown on the map unless both coordinates are exactly 0.
            Me.ShowOnMapToolStripMenuItem.Enabled = (co.Latitude <> 0) Or (co.Longitude <> 0)
            Me.ShowOnMapBtn.Enabled = (co.Latitude <> 0) Or (co.Longitude <> 0)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewPictureBtn.Click
        PreviewPhoto()

    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowOnMapBtn.Click
        ShowOnMap()

    End Sub


    Private Sub ShowOnMap()
        Dim co As New Coordinate
        Dim drv As DataGridViewRow = Nothing
        Dim dr As GPS_files.filesRow = Nothing

        Try
            If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

            drv = DataGridView2.SelectedRows(0)

            'Podle ID DGV zjisti datovy radek v datatable
            dr = CType(CType(drv.DataBoundItem, DataRowView).Row, GPS_files.filesRow)
            ' The selected photo is kept in VybranaFotka. Altitude is not copied into co, so it
            ' stays at the value a new Coordinate starts with.
            VybranaFotka = dr.photoinfo
            co.Latitude = VybranaFotka.Latitude
            co.Longitude = VybranaFotka.Longitude

            ' True is passed here, while the resize, marker and help handlers pass False.
            CreateAndLoadHTML(co, True)

        Catch ex As Exception

        End Try


    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' The toolbar button and the menu item share RefreshFilesData.
        RefreshFilesData()

    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        RefreshFilesData()

    End Sub

    ''' <summary>
    ''' This only rebuilds the grid. Unlike ToolStripButton9_Click, it does not read the photo list
    ''' again with GetAllPhotos.
    ''' </summary>
    Private Sub RefreshFilesData()
        'nahraje data o aktualizovane geografii
        CreateListView()

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignToPointToolStripMenuItem.Click, AssignTopushpinBtn.Click
        'Priradi pozici vybrane fotografii
        AssignToSelected()

    End Sub

    ''' <summary>
    ''' Only the first selected row receives the position, through the same SetGPS2Item used by the
    ''' bulk commands. Errors are swallowed.
    ''' </summary>
    Private Sub AssignToSelected()
        Dim drv As DataGridViewRow = Nothing
        Dim dr As GPS_files.filesRow = Nothing

        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

        Try
            drv = DataGridView2.SelectedRows(0)

            'Podle ID DGV zjisti datovy radek v datatable
            dr = CType(CType(drv.DataBoundItem, DataRowView).Row, GPS_files.filesRow)
            SetGPS2Item(dr)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView2_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter
        'Podrzeni miskouzobrazi nahled fotky v bublince

        Dim p As New Point
        Dim drv As DataRowView = Nothing
        Dim dr As GPS_files.filesRow = Nothing


        Try
            ' The mouse position is converted to form coordinates and shifted by 5 pixels, so the
            ' popup does not sit under the cursor. For example, a cursor at (200, 120) places the
            ' popup at (205, 125).
            p = PointToClient(MousePosition)
            p.Offset(5, 5)

            ' The cases depend on the column order of the grid: 3 is the picture column and 4 is
            ' the legend column.
            Select Case e.ColumnIndex

                Case 3
                    'Obrazek
                    Controls("SmallPreview").BringToFront()
                    ' For a header cell RowIndex is -1, so this line throws and the Catch leaves
                    ' the popups as they were.
                    drv = DataGridView2.Rows(e.RowIndex).DataBoundItem
                    dr = CType(drv.Row, GPS_files.filesRow)
                    With SmallPreviewCtrl

                        ' Quick preview decodes the image bytes stored in the row. Otherwise a
                        ' thumbnail is read from the file in the last used folder, with 300 and
                        ' 200 passed as size arguments.
                        If My.Settings.geotagger_quick_preview Then
                            ' PreviewImg is disposed in CellMouseLeave, which the grid raises
                            ' before entering the next cell, so each preview lives only while the
                            ' pointer is over one cell.
                            PreviewImg = Image.FromStream(New IO.MemoryStream(dr.obrazek))
                        Else
                            PreviewImg = EXIFeditor.Metadata.GetThumnailImage(Path.Combine(My.Settings.geotagger_last_folder, dr.filename), True, 300, 200)
                        End If

                        .obrazek.Image = PreviewImg
                        .Visible = True
                        .Location = p
                    End With

                Case 4
                    'Legenda
                    Me.Controls("LegendControl").BringToFront()
                    With LegendCtrl
                        .Visible = True
                        .Location = p
                    End With


                ' Any other column hides both popups.
                Case Else

                    LegendCtrl.Visible = False
                    SmallPreviewCtrl.Visible = False

            End Select

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataGridView2_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseLeave
        'schova preview stranku
        LegendCtrl.Visible = False
        SmallPreviewCtrl.Visible = False

        ' The image is disposed and the field set to Nothing, so a repeated leave does not dispose
        ' the same image twice.
        If PreviewImg IsNot Nothing Then
            PreviewImg.Dispose()
            PreviewImg = Nothing

        End If

    End Sub

    Private Sub ToolStripButton5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' All GPX file and track nodes are expanded at every level.
        gpstree.ExpandAll()

    End Sub

    Private Sub ToolStripButton6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Every node in the GPX tree is collapsed.
        gpstree.CollapseAll()

    End Sub

#End Region

End Class
