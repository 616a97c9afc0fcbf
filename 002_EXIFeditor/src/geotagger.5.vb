' These members of the geotagger form tie GPX track data, the photo table and the map together.
' Picking a node in the GPX tree sets the shared SelectedTrack, GPXfilenameSelected and
' TrackSelected fields and re-centres the map through CreateAndLoadHTML. The other GPX handlers
' read that state to match photos to track points by time, to remove a file, or to reload every
' file with the current timezone settings. Other handlers flip the weather, wiki and Panoramio
' flags, query GeoNames for nearby weather, and show the preferences in the status bar.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.BackgroundWorker
Imports System.threading.timer
Imports BenjaminSchroeter.GeoNames
Imports System.Data.OleDb
Imports System.Diagnostics.Process
Imports System.Threading.thread
Imports GMap.NET
Imports funkce
Imports Newtonsoft.Json
Imports System.Xml

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    'Wiki & Panoramio inormation

#Region "    TypeDefs"

    ''' <summary>
    ''' Per-photo record kept in each files_dt row's photoinfo column; IsChanged is set when
    ''' coordinates come from a GPX track.
    ''' </summary>
    Private Structure PhotoInfo
        Dim Filename As String
        Dim Datum As Date
        Dim Latitude As Decimal
        Dim Longitude As Decimal
        Dim Altitude As Decimal
        Dim IsChanged As Boolean
        Dim GeonamesData As GeonamesData
    End Structure

    Private Structure GeonamesData
        Dim ID As Integer
        Dim Country As String
        Dim Region As String
        Dim Nearest As String
        Dim Distance As Decimal
    End Structure

    ''' <summary>
    ''' Filled from a GeoNames weather observation into WeatherInfo by UpdateWeatherPanel.
    ''' </summary>
    Private Structure WeatherData
        Dim Latitude As Decimal
        Dim Longitude As Decimal
        Dim Temperature As Decimal
        Dim StationName As String
        Dim Humidity As Decimal
        Dim Wind As Decimal
        Dim WeatherDate As Date
        Dim Condition As String
        Dim Clouds As String
    End Structure
    Public Enum enumCoordsMode
        Deg
        Dec
        GPS
    End Enum
#End Region

    ''' <summary>
    ''' Only the first two members have explicit values, so the others count on from them: Saved = 2
    ''' up to FoundInGPX = 5. The value is passed to GetPictureStatus to choose the row's status
    ''' image.
    ''' </summary>
    Private Enum StatusIcon
        CompleteGPSdata = 0
        InCompleteGPSdata = 1
        Saved
        ErrorOnSave
        Pushpin
        FoundInGPX
    End Enum

    ''' <summary>
    ''' The tree has three node shapes. File nodes are tagged with the file name string, track nodes
    ''' with a GPXTrack, and nodes below a track have no tag. Every exception in the first block is
    ''' swallowed, so the text boxes can keep stale values.
    ''' </summary>
    Private Sub gpstree_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles gpstree.AfterSelect
        Dim Value As Coordinate

        Dim CoordData As GPXUtilClass.GPXTrkPoint
        Dim node As TreeNode = Nothing
        Try
            node = gpstree.SelectedNode
            If node Is Nothing Then Exit Sub
            GPXFileLoaded = True
            'Track was selected

            If node.Tag Is Nothing Then
                ' An untagged node sits below a track, so its parent holds the track and its
                ' grandparent holds the file name.
                SelectedTrack = node.Parent.Tag
                GPXfilenameSelected = node.Parent.Parent.Tag
            ElseIf TypeOf (node.Tag) Is GPXUtilClass.GPXTrack Then
                SelectedTrack = node.Tag
                GPXfilenameSelected = node.Parent.Tag
            Else
                ' For a file node the track is cleared, which makes the Name test below choose the
                ' whole-file statistics.
                SelectedTrack = Nothing
                GPXfilenameSelected = node.Tag

            End If
            ' The remove button is enabled only when a non-empty file name was resolved.
            ToolStripButton8.Enabled = Not GPXfilenameSelected.Equals("")
            TextBox1.Text = GPXfilenameSelected

            'Filename was selected
            If SelectedTrack.Name Is Nothing Then
                ' If SelectedTrack has no name, the start time, end time and length cover the
                ' whole file; otherwise they cover only the chosen track.
                TextBox2.Text = (gpxclass.TrackStartDate(GPXfilenameSelected)).ToShortDateString & " " & gpxclass.TrackStartDate(GPXfilenameSelected).ToShortTimeString
                TextBox3.Text = gpxclass.TrackEndDate(GPXfilenameSelected).ToShortDateString & " " & gpxclass.TrackEndDate(GPXfilenameSelected).ToShortTimeString
                ' The length is rounded to one decimal place, for example 12.347 shows as 12.3.
                TextBox4.Text = Math.Round(gpxclass.GetTrackLength(GPXfilenameSelected), 1)
            Else
                TextBox2.Text = gpxclass.TrackStartDate(SelectedTrack).ToShortDateString & " " & gpxclass.TrackStartDate(SelectedTrack).ToShortTimeString
                TextBox3.Text = gpxclass.TrackEndDate(SelectedTrack).ToShortDateString & " " & gpxclass.TrackEndDate(SelectedTrack).ToShortTimeString
                TextBox4.Text = Math.Round(gpxclass.GetTrackLength(SelectedTrack), 1)
            End If

        Catch ex As Exception

        End Try

        Try
            If TypeOf (node.Tag) Is String Then
                TrackSelected = False
                ' For a file node, Value still holds its uninitialised default when the map is
                ' redrawn.
                CreateAndLoadHTML(Value, False)

            Else
                TrackSelected = True
                ' For an untagged node the tag is Nothing, so SelectedTrack keeps the parent track
                ' set above. The map then centres on that track's first point.
                If node.Tag IsNot Nothing Then SelectedTrack = node.Tag
                CoordData = SelectedTrack.TrackPoints.Item(0)

                Value.Altitude = CoordData.Altitude
                Value.Latitude = CoordData.Latitude
                Value.Longitude = CoordData.Longitude

                CreateAndLoadHTML(Value, False)

            End If
        Catch ex As Exception
            ' An empty track makes Item(0) throw, which lands here and leaves TrackSelected False.
            TrackSelected = False
        End Try
    End Sub

    ''' <summary>
    ''' Message 124 gets three values: the low-detail map flag, whether altitude calculation is on
    ''' (the inverse of the turn-off setting), and the GMT offset text.
    ''' </summary>
    Private Sub ZobrazPredvolby()
        Dim Msg As String = ""
        Dim GMT_offset As String = ""

        Try

            GMT_offset = GetTimezoneString(Date.MinValue)

            Msg = String.Format(MDXML.Get_MessagesByID(124, ""), My.Settings.geotagger_map_detail_low.ToString, (Not My.Settings.geotagger_turn_off_altitude_calc).ToString, GMT_offset)

            With status
                .Text = Msg
                .ToolTipText = Msg
                .Image = My.Resources.options_16
            End With

            ' The preview height is kept at two thirds of its width, for example 300 gives 200.
            SmallPreviewCtrl.Size = New Size(My.Settings.geotagger_small_preview_size, CInt(2 * My.Settings.geotagger_small_preview_size / 3))

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives each photo the coordinates of the GPX point matching its timestamp. All() is True on
    ''' an empty collection, so the warning also shows when no GPX file is loaded.
    ''' </summary>
    Private Sub ToolStripButton7_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        Dim count As Integer = 0
        If gpxclass.GPXdata.Values.Cast(Of Hashtable).All(Function(tracks) tracks.Count = 0) Then
            status.Text = MDXML.Get_MessagesByID(85, "")
            status.Image = My.Resources._16_message_warn
            Exit Sub
        End If

        Dim PhInfo As PhotoInfo = Nothing
        Dim value As Coordinate = Nothing
        Dim gpxSoubor As String = ""

        For Each f As GPS_files.filesRow In files_dt.Rows
            Try
                PhInfo = f.photoinfo
                ' The GPX file whose time span holds the photo's time; "" when none does.
                gpxSoubor = gpxclass.isInInterval(PhInfo.Datum)
                If gpxSoubor <> "" Then
                    value = gpxclass.GetCoordsByTime(gpxSoubor, PhInfo.Datum)

                    ' And evaluates both sides. A point lying exactly on the equator or prime
                    ' meridian counts as not found and is skipped.
                    If value.Latitude <> 0 And value.Longitude <> 0 Then
                        PhInfo.Altitude = value.Altitude
                        PhInfo.Latitude = value.Latitude
                        PhInfo.Longitude = value.Longitude
                        PhInfo.IsChanged = True
                        ' PhotoInfo is a structure, so the edited copy must be written back to the
                        ' row or the change is lost.
                        f.photoinfo = PhInfo

                        ' The visible columns take text formatted by GetCoords, where True marks
                        ' the latitude.
                        f.latitude = GetCoords(value.Latitude, True)
                        f.longitude = GetCoords(value.Longitude, False)
                        f.altitude = value.Altitude
                        f.status_img = GetPictureStatus(StatusIcon.FoundInGPX)
                        ' Only photos that actually got coordinates are counted. Message 86
                        ' reports the total.
                        count += 1
                    End If
                End If
            Catch ex As Exception

            End Try
        Next

        status.Text = String.Format(MDXML.Get_MessagesByID(86, ""), count)
        status.Image = My.Resources.Information16
    End Sub


    Private Sub SelectedPhotosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectedPhotosToolStripMenuItem.Click
        AssignToSelected()
    End Sub

    ''' <summary>
    ''' Unloads the selected GPX file. RemoveGPX runs on GPXfilenameSelected before the tree
    ''' selection is checked.
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        GPXFileLoaded = False

        'smaze zobrazeni treku
        gpxclass.RemoveGPX(GPXfilenameSelected)

        'smaze zaznam v seznamu
        Dim R As TreeNode
        R = gpstree.SelectedNode()
        If R Is Nothing Then Exit Sub
        ' Climbs to the level-0 file node, so the whole file entry goes whether a file, track or
        ' point was selected.
        While Not R.Level = 0
            R = R.Parent
        End While

        gpstree.SelectedNode = Nothing
        gpstree.Nodes.Remove(R)

        'smaze zaznam o treku
        GPXfilenameSelected = ""
        ' The selection fields and text boxes are reset so later handlers do not refer to the
        ' removed file.
        TrackSelected = False
        SelectedTrack = Nothing
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        'Upravim nadpis Expanderu
        Expando2.Text = String.Format(MDXML.Get_MessagesByID(137, ""), gpxclass.GPXFilesLoadedCount)

    End Sub

    Private Sub ToolStripButton10_Click(sender As Object, e As EventArgs) Handles ToolStripButton10.Click
        Try
            ' GetClipboardContent copies only selected cells, so the whole grid is selected first
            ' and deselected afterwards. True keeps the data on the clipboard after the
            ' application exits.
            DataGridView2.SelectAll()
            Dim dataObj As DataObject = DataGridView2.GetClipboardContent()
            Clipboard.SetDataObject(dataObj, True)
            DataGridView2.ClearSelection()

            status.Text = MDXML.Get_MessagesByID(125, "")
            status.Image = My.Resources.Information16
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton12_Click(sender As Object, e As EventArgs) Handles ToolStripButton12.Click
        ' Hiding moves the splitter to the full container width. Showing restores the stored
        ' MapWindowSplitterDistance.
        MapWindowVisible = Not MapWindowVisible
        If MapWindowVisible Then
            SplitContainer1.SplitterDistance = MapWindowSplitterDistance
            ToolStripButton12.Image = My.Resources.map_window_hide
        Else
            SplitContainer1.SplitterDistance = SplitContainer1.Width
            ToolStripButton12.Image = My.Resources.map_window_show

        End If
    End Sub

    Private Sub ShowWeatherToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ShowWeatherToolStripMenuItem1.Click
        Try
            ShowWeather = Not ShowWeather
            ShowWeatherToolStripMenuItem1.Checked = ShowWeather
            weather_panel.Visible = ShowWeather
            ' Lets the panel show or hide before the web request below blocks the UI thread.
            My.Application.DoEvents()

            If ShowWeather Then UpdateWeatherPanel(CenterCoord.Latitude, CenterCoord.Longitude)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Asks GeoNames for the weather station nearest the point and stores the reading in
    ''' WeatherInfo. It then renders the panel and tags station_ti with the station's position for
    ''' station_ti_Click.
    ''' </summary>
    Private Sub UpdateWeatherPanel(Latitude As Decimal, Longitude As Decimal)
        Dim wm As WeatherMETAR = Nothing
        Dim observation As WeatherObservation = Nothing
        Dim wp As Coordinate

        Try
            'weather information
            status.Text = MDXML.Get_MessagesByID(138, "")
            status.Image = My.Resources.run16

            observation = GeoNamesOrgWebservice.FindNearbyWeather(Latitude, Longitude)
            ' A Nothing result leaves the panel as it was but still ends with the ready status.
            If observation IsNot Nothing Then
                'save observation data
                WeatherInfo.Latitude = observation.Latitude
                WeatherInfo.Longitude = observation.Longitude
                WeatherInfo.Clouds = observation.Clouds
                WeatherInfo.Humidity = observation.Humidity
                WeatherInfo.StationName = observation.StationName
                WeatherInfo.Temperature = observation.Temperature
                WeatherInfo.WeatherDate = observation.ObservationTime
                WeatherInfo.Wind = observation.WindSpeed
                WeatherInfo.Condition = observation.WeatherCondition
                'Updating weather panel
                wm = New WeatherMETAR(observation)
                pocasi_img.Image = wm.RenderWeatherPicture()
                wind_img.Image = wm.RenderWindImage()
                condition_itm.Text = String.Format("{0}, {1}", observation.Clouds, observation.WeatherCondition)
                wind_speed.Text = String.Format(MDXML.Get_MessagesByID(139, ""), observation.WindSpeed, wm.GetWindDirString())
                teplota_lbl.Text = String.Format("{0} °C", observation.Temperature)
                humidity_ti.Text = String.Format(MDXML.Get_MessagesByID(140, ""), observation.Humidity)
                pressure_ti.Text = String.Format("{0} hPa", observation.HectoPascAltimeter)
                station_ti.Text = String.Format("{0}, {1} {2}", observation.StationName, observation.ObservationTime.ToShortDateString, observation.ObservationTime.ToShortTimeString)
                wp.Latitude = observation.Latitude
                wp.Longitude = observation.Longitude
                station_ti.Tag = wp
            End If
            status.Text = MDXML.Get_MessagesByID(82, "")
            status.Image = My.Resources.Information16
        Catch ex As Exception
            ' The exception text is tried as a GeoNames XML reply whose status element carries a
            ' message attribute. If that parse fails, the raw text is shown.
            Dim xml As New XmlDocument
            Dim xmlNodes As XmlNodeList = Nothing

            Try
                xml.LoadXml(ex.Message)
                xmlNodes = xml.SelectNodes("/geonames/status")
                status.Text = xmlNodes(0).Attributes("message").Value
                status.Image = My.Resources._16_message_warn
            Catch x As Exception
                status.Text = x.Message
                status.Image = My.Resources._16_message_warn
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Flips the wiki overlay flag and redraws the map around the current centre.
    ''' </summary>
    Private Sub ShowWikiObjectsNearbyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowWikiObjectsNearbyToolStripMenuItem.Click
        Dim wiki_article As WikipediaArticle = Nothing

        Try
            ShowWiki = Not ShowWiki
            ShowWikiObjectsNearbyToolStripMenuItem.Checked = ShowWiki

            CreateAndLoadHTML(CenterCoord, False)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Flips the Panoramio overlay flag and redraws the map around the current centre.
    ''' </summary>
    Private Sub ShowPanoramioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowPanoramioToolStripMenuItem.Click
        Try
            ShowPanoramio = Not ShowPanoramio
            ShowPanoramioToolStripMenuItem.Checked = ShowPanoramio

            CreateAndLoadHTML(CenterCoord, False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton13_Click(sender As Object, e As EventArgs) Handles ToolStripButton13.Click
        ReloadGPX()
    End Sub

    ''' <summary>
    ''' Reloads every loaded GPX file so changed timezone settings apply. The timezone properties
    ''' are set before each AddGPX, and then the tree is rebuilt with no selection.
    ''' </summary>
    Private Sub ReloadGPX()
        Dim list As New ArrayList
        Try
            list = gpxclass.GPXFilenamesLoaded
            With gpxclass
                .RemoveAllGPX()

                For Each s As String In list
                    .CustomTimezone = My.Settings.geotagger_gpx_timezone_custom
                    .CustomTimezoneDSTactive = My.Settings.geotagger_gpx_timezone_dst
                    .CustomTimeZoneOffset = GetTimezoneOffset(Date.MinValue)
                    .AddGPX(s)
                Next
            End With
            gpstree.Nodes.Clear()
            SelectedTrack = Nothing
            GPXFileLoaded = True
            GPXfilenameSelected = ""
            TrackSelected = False

            DisplayTracksInTree()
        Catch ex As Exception
            status.Text = ex.Message
            status.Image = My.Resources._16_message_warn
        End Try
    End Sub

    ''' <summary>
    ''' Centres the map on the weather station position stored in the label's Tag by
    ''' UpdateWeatherPanel.
    ''' </summary>
    Private Sub station_ti_Click(sender As Object, e As EventArgs) Handles station_ti.Click
        Dim c As Coordinate = Nothing
        Try
            c = sender.tag
            CreateAndLoadHTML(c, False)
        Catch ex As Exception

        End Try
    End Sub
End Class
