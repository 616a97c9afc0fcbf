' Drives the GPX side of the geotagging window. It selects GPX files or tracks in the tree,
' assigns coordinates from loaded tracks to photos by timestamp, removes and reloads GPX files,
' and toggles the map overlays and the weather panel. Selecting a tree node sets the shared fields
' SelectedTrack, GPXfilenameSelected and TrackSelected, which removal and map drawing read
' afterwards. Most actions end by calling CreateAndLoadHTML with a coordinate to redraw the map.
' Each photo's state lives in its files_dt row as a PhotoInfo value plus display columns, and
' status texts come from funkce.MDXML by numeric message ID.
Imports GlassButton
Imports System.Runtime.InteropServices
Imports EXIFeditor.EXIFeditor

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sumární informace o fotografii přiřazované ze souboru GPX. Tyto informace jsou využitelné a zobrazované v mapové, kartografické vrstvě
    ''' </summary>
    ''' <remarks></remarks>
#Region "struktury"
    ''' <summary>
    ''' Per-photo record stored whole in a files_dt row's photoinfo column; being a structure, a
    ''' copy read from the row must be assigned back for any change to stick, as the auto-assign
    ''' handler does.
    ''' </summary>
    Private Structure PhotoInfo
        Dim Filename As String
        Dim Datum As Date
        ''' <summary>
        ''' Filled all together from a GPX match; the auto-assign handler copies a match only when
        ''' both latitude and longitude are nonzero.
        ''' </summary>
        Dim Latitude, Longitude, Altitude As Decimal
        ''' <summary>
        ''' Set to True when coordinates are assigned from a GPX track.
        ''' </summary>
        Dim IsChanged As Boolean
        Dim GeonamesData As GeonamesData
    End Structure

    ''' <summary>
    ''' Struktura, obsahující informace o konrétním místu - výstupy služby geonames
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure GeonamesData
        Public ID As Integer
        Public Country, Region, Nearest As String
        Public Distance As Decimal
    End Structure

    ''' <summary>
    ''' Icon keys passed to GetPictureStatus to fill a row's status_img column; the auto-assign
    ''' handler uses FoundInGPX.
    ''' </summary>
    Private Enum StatusIcon As Integer
        CompleteGPSdata = 0
        InCompleteGPSdata = 1
        Saved = 2
        ErrorOnSave = 3
        Pushpin = 4
        FoundInGPX = 5
    End Enum

    ''' <summary>
    ''' Snapshot of the last observation; UpdateWeatherPanel copies each field from the service
    ''' result into WeatherInfo.
    ''' </summary>
    Private Structure WeatherData
        Public Latitude, Longitude As Decimal
        Public Temperature As Decimal
        Public StationName As String
        Public Humidity, Wind As Decimal
        Public WeatherDate As Date
        Public Condition, Clouds As String
    End Structure

    Public Enum enumCoordsMode As Integer
        Deg = 0
        Dec = 1
        GPS = 2
    End Enum
#End Region

#Region "gpx"

    ''' <summary>
    ''' Vola se pri vyberu nejake cesty GPX v tabulce gpstree TreeView. Podle typu TAGu se nacte vhodna HTML stranka s konkretním trackem, bodem, trasou, ...
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gpstree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles gpstree.AfterSelect
        ' Tree levels: a root node carries the GPX filename string as Tag, a track node carries a
        ' GPXTrack and sits under the root, and a node with no Tag sits under a track; the
        ' branches below recover the track and filename from whichever level was clicked.
        Dim currentCoord As funkce.Coordinate
        Dim pt As GPXUtilClass.GPXTrkPoint : pt = New GPXUtilClass.GPXTrkPoint
        currentCoord = New funkce.Coordinate
        Dim chosenNode As TreeNode = Nothing
        'Volbu Tree je oblast
        Try
            chosenNode = Me.gpstree.SelectedNode
            If chosenNode Is Nothing Then Exit Sub
            Me.GPXFileLoaded = True
            'nastaveni promennych pro zobrazeni konkretniho wpt/trk...
            If chosenNode.Tag Is Nothing Then
                'je oznacen jeden konkretni trk pomoci chosenNode.Parent.Parent.Tag = [název souboru]
                Me.SelectedTrack = chosenNode.Parent.Tag
                Me.GPXfilenameSelected = chosenNode.Parent.Parent.Tag
            ElseIf TypeOf chosenNode.Tag Is GPXUtilClass.GPXTrack Then
                Me.SelectedTrack = chosenNode.Tag
                Me.GPXfilenameSelected = chosenNode.Parent.Tag
            Else
                'je oznacen cely GPX, vybrana uroven chosenNode.Tag = [název souboru]
                Me.SelectedTrack = New GPXUtilClass.GPXTrack
                Me.GPXfilenameSelected = CType(chosenNode.Tag, String)
            End If
            ' Removal is enabled only when a filename was resolved.
            ToolStripButton8.Enabled = (Me.GPXfilenameSelected <> "")
            'nacteni statistickych udaju o trace...
            Me.TextBox1.Text = Me.GPXfilenameSelected
            ' An empty Name means the whole file was chosen (the root branch set a fresh track),
            ' so dates and length come from the filename overloads; otherwise they come from the
            ' chosen track.
            If SelectedTrack.Name Is Nothing Then
                TextBox2.Text = gpxclass.get_TrackStartDate(GPXfilenameSelected).ToShortDateString & " " & Me.gpxclass.get_TrackStartDate(GPXfilenameSelected).ToShortTimeString
                TextBox3.Text = gpxclass.get_TrackEndDate(GPXfilenameSelected).ToShortDateString & " " & Me.gpxclass.get_TrackEndDate(GPXfilenameSelected).ToShortTimeString
                ' Length rounded to one decimal place, for example 12.34 shows as 12.3.
                TextBox4.Text = Math.Round(gpxclass.GetTrackLength(Me.GPXfilenameSelected), 1)
            Else
                TextBox2.Text = gpxclass.get_TrackStartDate(SelectedTrack).ToShortDateString & " " & Me.gpxclass.get_TrackStartDate(SelectedTrack).ToShortTimeString
                TextBox3.Text = gpxclass.get_TrackEndDate(SelectedTrack).ToShortDateString & " " & Me.gpxclass.get_TrackEndDate(SelectedTrack).ToShortTimeString
                TextBox4.Text = Math.Round(gpxclass.GetTrackLength(SelectedTrack), 1)

            End If
        Catch ex As Exception
            'bukaci se do neplatneho stromu
            Exit Sub
        End Try
        ' Reached only when the first block completed, so chosenNode is not Nothing here.
        Try
            ' urceni, do ktere casti Tree bylo kliknuto
            If TypeOf chosenNode.Tag Is String Then
                ' je to Root - kliknulo se na jeden celý GPX (string)...
                TrackSelected = False
                ' A root selection draws the map with an empty coordinate and TrackSelected False,
                ' leaving placement to CreateAndLoadHTML.
                Me.CreateAndLoadHTML(currentCoord, False)
                Exit Sub
            Else
                'jinak je chosenNode.Tag = SelectedTrack
                TrackSelected = True ' ... jinak se kliklo primo na jeden Track z GPX
                ' For a node with no Tag, the track resolved from its parent above is kept.
                If chosenNode.Tag IsNot Nothing Then Me.SelectedTrack = chosenNode.Tag
                ' The map opens at the track's first point; if the track has no points this
                ' throws, and the catch clears TrackSelected without redrawing.
                pt = CType(Me.SelectedTrack.TrackPoints(0), GPXUtilClass.GPXTrkPoint)
                currentCoord.Altitude = pt.Altitude
                currentCoord.Latitude = pt.Latitude
                currentCoord.Longitude = pt.Longitude
                CreateAndLoadHTML(currentCoord, False)
            End If

        Catch ex As Exception
            TrackSelected = False
        End Try
    End Sub

#End Region

#Region "Main menu"

    ''' <summary>
    ''' Shows a settings summary in the status strip and resizes the small preview to a 3:2 box.
    ''' </summary>
    Private Sub ZobrazPredvolby()
        Dim Message As String = ""
        Dim TimezoneString As String = ""
        Try
            TimezoneString = funkce.GetTimezoneString(Date.MinValue)
            ' Message 124 receives the low-detail setting, whether altitude calculation is on (the
            ' negation of the turn-off setting), and the timezone text.
            Message = String.Format(funkce.MDXML.Get_MessagesByID(124, ""), My.Settings.geotagger_map_detail_low.ToString, (Not My.Settings.geotagger_turn_off_altitude_calc).ToString, TimezoneString)
            status.Text = Message
            status.ToolTipText = Message
            status.Image = My.Resources.options_16
            ' The height is 2/3 of the width as a Double converted to Integer, so a setting of 300
            ' gives 300 by 200 and 100 gives 100 by 67.
            SmallPreviewCtrl.Size = New Size(My.Settings.geotagger_small_preview_size, 2 * My.Settings.geotagger_small_preview_size / 3)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up a GPX position for each photo whose date falls in a loaded interval, and reports
    ''' how many were matched.
    ''' </summary>
    Private Sub ToolStripButton7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Dim Found As Integer = 0
        Dim Row As GPS_files.filesRow
        Dim SearchCoord As funkce.Coordinate
        ' Warns and stops when every loaded file has zero tracks; with no files loaded, All also
        ' returns True, so that case gets the same warning.
        If Me.gpxclass.GPXdata.Values.Cast(Of Hashtable).All(Function(tracks) tracks.Count = 0) Then
            status.Text = funkce.MDXML.Get_MessagesByID(85, "")
            status.Image = My.Resources._16_message_warn
            Exit Sub
        End If
        Dim current_info As PhotoInfo
        SearchCoord = New funkce.Coordinate
        For Each Row In Me.files_dt.Rows
            ' A row that throws is skipped and not counted.
            Try
                current_info = CType(Row.photoinfo, PhotoInfo)
                If Me.gpxclass.isInInterval(Row.filename, current_info.Datum) Then
                    SearchCoord = Me.gpxclass.GetCoordsByTime(Row.filename, current_info.Datum)
                    ' Both coordinates must be nonzero; a zero in either is treated as no match
                    ' and the photo is left unchanged.
                    If (SearchCoord.Latitude <> 0 And SearchCoord.Longitude <> 0) Then
                        current_info.Altitude = SearchCoord.Altitude
                        current_info.Latitude = SearchCoord.Latitude
                        current_info.Longitude = SearchCoord.Longitude
                        current_info.IsChanged = True
                        ' PhotoInfo is a value copy, so it is written back to the row before the
                        ' display columns are updated.
                        Row.photoinfo = current_info
                        ' The second argument picks latitude (True) or longitude (False)
                        ' formatting for the grid text.
                        Row.latitude = Me.GetCoords(SearchCoord.Latitude, True)
                        Row.longitude = Me.GetCoords(SearchCoord.Longitude, False)
                        Row.altitude = SearchCoord.Altitude
                        Row.status_img = Me.GetPictureStatus(StatusIcon.FoundInGPX)
                        Found += 1
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        status.Text = String.Format(funkce.MDXML.Get_MessagesByID(86, ""), Found)
        status.Image = My.Resources.Information16
    End Sub

    Private Sub SelectedPhotosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedPhotosToolStripMenuItem.Click
        AssignToSelected()
    End Sub

#End Region

#Region "RemovingGPXfile"
    ''' <summary>
    ''' Drops the selected file from gpxclass, then climbs from the selected node to its level-0
    ''' root and deletes that whole file branch, resetting the selection fields and statistics
    ''' boxes.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Dim remove_now As TreeNode
        GPXFileLoaded = False
        ' The file is removed from gpxclass before the node check, so it is dropped even when no
        ' node is selected.
        gpxclass.RemoveGPX(GPXfilenameSelected)
        remove_now = gpstree.SelectedNode
        If remove_now Is Nothing Then Exit Sub
        While remove_now.Level <> 0
            remove_now = remove_now.Parent
        End While
        gpstree.SelectedNode = Nothing
        gpstree.Nodes.Remove(remove_now)
        GPXfilenameSelected = ""
        TrackSelected = False
        SelectedTrack = New GPXUtilClass.GPXTrack
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        ' The panel title shows the remaining file count through message 137.
        Expando2.Text = String.Format(funkce.MDXML.Get_MessagesByID(137, ""), gpxclass.GPXFilesLoadedCount)
    End Sub
#End Region

#Region "CopyTable2Clipboard"
    ''' <summary>
    ''' Copies the whole grid by selecting all cells, taking their clipboard content, then clearing
    ''' the selection; True keeps the data on the clipboard after the application exits.
    ''' </summary>
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        Try
            Dim dataObj As DataObject
            Me.DataGridView2.SelectAll()
            dataObj = Me.DataGridView2.GetClipboardContent
            Clipboard.SetDataObject(dataObj, True)
            DataGridView2.ClearSelection()
            status.Text = funkce.MDXML.Get_MessagesByID(125, "")
            status.Image = My.Resources.Information16
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Schovano mapove okno"
    ''' <summary>
    ''' Hiding moves the splitter to the container's full width, collapsing the map pane; showing
    ''' restores the stored MapWindowSplitterDistance.
    ''' </summary>
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        Me.MapWindowVisible = Not Me.MapWindowVisible
        If Me.MapWindowVisible Then
            Me.SplitContainer1.SplitterDistance = Me.MapWindowSplitterDistance
            Me.ToolStripButton12.Image = My.Resources.map_window_hide
        Else
            Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width
            Me.ToolStripButton12.Image = My.Resources.map_window_show
        End If
    End Sub
#End Region

#Region "Weather"
    Private Sub ShowWeatherToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWeatherToolStripMenuItem1.Click
        Try
            ShowWeather = Not ShowWeather
            ShowWeatherToolStripMenuItem1.Checked = ShowWeather
            Me.weather_panel.Visible = ShowWeather
            ' Lets the panel paint as visible before the web lookup, which runs on the UI thread
            ' and blocks it until the service answers.
            My.Application.DoEvents()
            If ShowWeather Then UpdateWeatherPanel(Me.CenterCoord.Latitude, Me.CenterCoord.Longitude)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the nearest weather observation for the point from the GeoNames web service, stores
    ''' it in WeatherInfo and fills the panel's images and labels.
    ''' </summary>
    Private Sub UpdateWeatherPanel(ByVal Latitude As Decimal, ByVal Longitude As Decimal)
        Dim wth As WeatherMETAR = Nothing
        Dim ws As BenjaminSchroeter.GeoNames.WeatherObservation = Nothing
        Dim CurrentCoord As New funkce.Coordinate
        Try
            status.Text = funkce.MDXML.Get_MessagesByID(138, "")
            status.Image = My.Resources.run16
            ws = BenjaminSchroeter.GeoNames.GeoNamesOrgWebservice.FindNearbyWeather(Latitude, Longitude)
            ' With no observation returned, the labels keep their previous values and the status
            ' still switches to message 82.
            If (Not ws Is Nothing) Then
                WeatherInfo.Latitude = ws.Latitude
                WeatherInfo.Longitude = ws.Longitude
                WeatherInfo.Clouds = ws.Clouds
                WeatherInfo.Humidity = ws.Humidity
                WeatherInfo.StationName = ws.StationName
                WeatherInfo.Temperature = ws.Temperature
                WeatherInfo.WeatherDate = ws.ObservationTime
                WeatherInfo.Wind = ws.WindSpeed
                WeatherInfo.Condition = ws.WeatherCondition
                ' WeatherMETAR wraps the observation to render the weather and wind pictures and
                ' the wind direction text.
                wth = New WeatherMETAR(ws)
                'nastavovani jednotlivých prvků. 
                Me.pocasi_img.Image = wth.RenderWeatherPicture()
                wind_img.Image = wth.RenderWindImage()
                condition_itm.Text = String.Format("{0}, {1}", ws.Clouds, ws.WeatherCondition)
                wind_speed.Text = String.Format(funkce.MDXML.Get_MessagesByID(139, ""), ws.WindSpeed, wth.GetWindDirString)
                teplota_lbl.Text = String.Format("{0} °C", ws.Temperature)
                humidity_ti.Text = String.Format(funkce.MDXML.Get_MessagesByID(140, ""), ws.Humidity)
                pressure_ti.Text = String.Format("{0} hPa", ws.HectoPascAltimeter)
                station_ti.Text = String.Format("{0}, {1} {2}", ws.StationName, ws.ObservationTime.ToShortDateString, ws.ObservationTime.ToShortTimeString)
                CurrentCoord.Latitude = ws.Latitude
                CurrentCoord.Longitude = ws.Longitude
                ' The station coordinate is kept in the label's Tag so station_ti_Click can centre
                ' the map on the station.
                station_ti.Tag = CurrentCoord
            End If
            status.Text = funkce.MDXML.Get_MessagesByID(82, "")
            status.Image = My.Resources.Information16
        Catch ex As Exception
            ' The service error comes as XML text in the exception message; the message attribute
            ' of its /geonames/status element is shown, and if that parse fails the parse error's
            ' own message is shown instead.
            Dim xmlDoc As New Xml.XmlDocument
            Dim xpathXml As Xml.XmlNodeList = Nothing
            ' Setting XmlResolver to Nothing stops the parser from fetching any external resource
            ' referenced in the message text.
            xmlDoc.XmlResolver = Nothing
            Try
                xmlDoc.LoadXml(ex.Message)
                xpathXml = xmlDoc.SelectNodes("/geonames/status")
                status.Text = xpathXml(0).Attributes("message").Value
                status.Image = My.Resources._16_message_warn
            Catch ex2 As Exception
                status.Text = ex2.Message
                status.Image = My.Resources._16_message_warn
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the wiki overlay flag and its menu check, then redraws the map around CenterCoord so
    ''' CreateAndLoadHTML picks up the new flag.
    ''' </summary>
    Private Sub ShowWikiObjectsNearbyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWikiObjectsNearbyToolStripMenuItem.Click
        Dim wa As BenjaminSchroeter.GeoNames.WikipediaArticle = Nothing
        Try
            ShowWiki = Not ShowWiki
            Me.ShowWikiObjectsNearbyToolStripMenuItem.Checked = ShowWiki
            Me.CreateAndLoadHTML(CenterCoord, False)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Same toggle-and-redraw pattern for the ShowPanoramio overlay flag.
    ''' </summary>
    Private Sub ShowPanoramioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPanoramioToolStripMenuItem.Click
        Try
            ShowPanoramio = Not ShowPanoramio
            Me.ShowPanoramioToolStripMenuItem.Checked = ShowPanoramio
            Me.CreateAndLoadHTML(CenterCoord, False)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ReloadGPX and related functions"
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        ReloadGPX()
    End Sub

    ''' <summary>
    ''' Re-reads every loaded GPX file with the current timezone settings: it keeps the filename
    ''' list, clears gpxclass, adds each file again, and rebuilds the tree from scratch.
    ''' </summary>
    Private Sub ReloadGPX()
        Dim files As New ArrayList
        Dim filename As String
        Try
            ' Filenames are read before RemoveAllGPX so the same files can be added again
            ' afterwards.
            files = gpxclass.GPXFilenamesLoaded
            With gpxclass
                .RemoveAllGPX()
                For Each filename In files
                    ' Timezone settings are applied before each AddGPX, so every file is parsed
                    ' with the current custom zone, DST flag and offset.
                    .CustomTimezone = My.Settings.geotagger_gpx_timezone_custom
                    .CustomTimezoneDSTactive = My.Settings.geotagger_gpx_timezone_dst
                    .CustomTimeZoneOffset = funkce.GetTimezoneOffset(Date.MinValue)
                    .AddGPX(filename)
                Next
            End With
            ' The old nodes refer to tracks from before the reload, so the tree is cleared and the
            ' selection reset before DisplayTracksInTree rebuilds it.
            gpstree.Nodes.Clear()
            SelectedTrack = New GPXUtilClass.GPXTrack
            GPXFileLoaded = True
            GPXfilenameSelected = ""
            TrackSelected = False
            DisplayTracksInTree()
        Catch ex As Exception
            status.Text = ex.Message
            status.Image = My.Resources._16_message_warn
        End Try
    End Sub

#End Region


#Region "ListViewEventHandles"

    ''' <summary>
    ''' Centres the map on the coordinate that UpdateWeatherPanel stored in the station label's Tag;
    ''' any failure in the cast or redraw is ignored.
    ''' </summary>
    Private Sub station_ti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles station_ti.Click
        Dim c As funkce.Coordinate = Nothing
        c = New funkce.Coordinate
        Try
            c = CType(sender.tag, funkce.Coordinate)
            CreateAndLoadHTML(c, False)
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
