' Runs the geotagger form's embedded map page and its coordinate display. A timer polls hidden
' elements of the loaded page for the clicked point, the map centre and the help-page choices. It
' then updates the elevation, the weather panel, the status bar and the button states from those
' values. CreateAndLoadHTML fills a map template from form state, writes it to tmp_file and
' navigates the browser there, and favourites, track scripts and the photo balloon feed into that
' page. The form-level lat, lng, alt, CenterCoord and MarkerPosition carry state between ticks and
' page reloads.
Imports System.IO
Imports System.Text
Imports BenjaminSchroeter.GeoNames
Imports BenjaminSchroeter.GeoNames.GeoNamesOrgWebservice
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports System.Threading
Imports Newtonsoft.Json
Imports System.Globalization

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    ' Get positions
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Starts empty; its values are copied into CenterCoord only if the page reports a non-zero
        ' centre.
        Dim NewCenterCoord As Coordinate = Nothing
        Try
            ' Elements that are missing read as 0, so NextStep is 1 only once the help page sets
            ' it; the map template is loaded after that.
            Dim NextStep As Decimal = GetValFromHTML("NextStepVal")
            Dim NotShowAgain As Decimal = GetValFromHTML("NotShowAgainVal")
            If NextStep = 1 Then
                ShowInitialHelp = False
                ' The help stays enabled only when the "not show again" element reads exactly
                ' zero.
                My.Settings.geotagger_display_help = NotShowAgain.Equals(Decimal.Zero)
                My.Settings.Save()
                Call CreateAndLoadHTML(CenterCoord, False)
            End If
        Catch
        End Try
        If Not My.Settings.geotagger_turn_off_altitude_calc Then
            If GetValFromHTML("lat") <> lat Or GetValFromHTML("long") <> lng Then
                status.Text = MDXML.Get_MessagesByID(119, "")
                status.Image = My.Resources.run16
                My.Application.DoEvents()
                Try
                    ' Missing elements read as 0, so no elevation request is made until both
                    ' coordinates are non-zero; if the request fails, alt keeps its earlier value.
                    If GetValFromHTML("lat") <> 0 And GetValFromHTML("long") <> 0 Then
                        alt = GetElevation(GetValFromHTML("lat"), GetValFromHTML("long"), CType(1, ElevationModel))
                    End If
                Catch ex As Exception
                End Try
                status.Text = ""
                status.Image = Nothing
            End If
        Else
            alt = 0
        End If

        ' if weather icon on landtype, get weather data
        If ShowWeather And (GetValFromHTML("lat") <> lat Or GetValFromHTML("long") <> lng) Then
            Call UpdateWeatherPanel(GetValFromHTML("lat"), GetValFromHTML("long"))
        End If

        lat = GetValFromHTML("lat")
        lng = GetValFromHTML("long")
        NewCenterCoord.Latitude = GetValFromHTML("clat")
        NewCenterCoord.Longitude = GetValFromHTML("clong")
        ' A centre on the equator or the prime meridian reads as "not reported" and leaves
        ' CenterCoord unchanged.
        If NewCenterCoord.Latitude <> 0 And NewCenterCoord.Longitude <> 0 Then
            CenterCoord = NewCenterCoord
        End If

        status_lat.Text = "LAT:  " & GetCoords(lat, True)
        status_long.Text = "LONG:  " & GetCoords(lng, False)
        status_alt.Text = String.Format("ALT: {0} m", alt)

        ' A zero latitude or longitude counts as no marker, which disables assigning, adding
        ' favourites and the %SETMARKER% call on the next page build.
        If lng <> 0 And lat <> 0 Then
            MarkerExists = True
            MarkerPosition.Latitude = lat
            MarkerPosition.Longitude = lng
            MarkerPosition.Altitude = alt
        Else
            MarkerExists = False
        End If

        AssignToPinBtn.Enabled = MarkerExists And DataGridView2.SelectedRows.Count > 0
        ToolStripButton7.Enabled = GPXFileLoaded And DataGridView2.SelectedRows.Count > 0
        AddToFavoritesToolStripMenuItem.Enabled = MarkerExists
    End Sub

    ''' <summary>
    ''' Returns 0 when the document or element is absent, or when GetGPSvalue fails on the element's
    ''' OuterHtml, so every caller treats 0 as "no value".
    ''' </summary>
    Private Function GetValFromHTML(ByVal HtmlName As String) As Decimal
        Dim d As Decimal = 0
        Dim html_el As HtmlElement = Nothing
        Try
            html_el = WebBrowser1.Document.GetElementById(HtmlName)
            If html_el IsNot Nothing Then
                d = GetGPSvalue(html_el.OuterHtml)
            End If
        Catch ex As Exception
        End Try
        Return d
    End Function

    ''' <summary>
    ''' Rewrites the display columns in the current CoordMode; rows whose photo has a zero latitude
    ''' or longitude keep their old text.
    ''' </summary>
    Private Sub RefreshData()
        If files_dt Is Nothing Then Exit Sub
        Dim pi As New PhotoInfo
        For Each dr As GPS_files.filesRow In files_dt.Rows
            pi = dr.photoinfo
            If pi.Latitude <> 0 And pi.Longitude <> 0 Then
                dr.latitude = GetCoords(pi.Latitude, True)
                dr.longitude = GetCoords(pi.Longitude, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats one decimal-degree value for display; if the conversion throws, the plain CStr of
    ''' the input is returned.
    ''' </summary>
    Private Function GetCoords(ByVal coord As Decimal, ByVal isLatitude As Boolean) As String
        Dim GPSval As String = CStr(coord)
        Dim tmp1 As Double
        Dim h As Char = Nothing
        Dim min As Double
        Dim sec As Double
        Try
            Select Case CoordMode
                Case enumCoordsMode.Deg
                    If isLatitude Then
                        ' Zero is not above zero, so 0 gets the S or W hemisphere letter.
                        If coord > 0 Then
                            h = "N"
                        Else
                            h = "S"
                        End If
                    Else
                        If coord > 0 Then
                            h = "E"
                        Else
                            h = "W"
                        End If
                    End If
                    coord = Math.Abs(coord)
                    tmp1 = CDbl(Math.Floor(coord))
                    ' Example: 49.99999 gives degrees 49, minutes floor(59.9994)=59, and seconds
                    ' round(59.964)=60, so the carries below turn this into 50° 0' 0" N.
                    min = Math.Floor((CDbl(coord) - tmp1) * 60)
                    sec = Math.Round(3600 * (CDbl(coord) - (tmp1 + min / 60)))
                    ' Rounding the seconds can reach 60, so it carries into the minutes, and the
                    ' minutes can then carry into the degrees.
                    If sec >= 60 Then
                        sec -= 60
                        min += 1
                    End If
                    If min >= 60 Then
                        min -= 60
                        tmp1 += 1
                    End If
                    GPSval = String.Format("{0}{4} {1}' {2}"" {3}", tmp1, min, sec, h, ChrW(176))
                Case enumCoordsMode.Dec
                    ' Example: 49.123456 becomes "49.1235°", and the decimal separator follows the
                    ' current culture.
                    GPSval = Math.Round(coord, 4) & ChrW(176)
                Case enumCoordsMode.GPS
                    ' Positive values get a leading space instead of a sign, so -12.5 becomes
                    ' "-12° 30'" and 12.5 becomes " 12° 30'".
                    If coord > 0 Then
                        h = " "
                    Else
                        h = "-"
                    End If
                    coord = Math.Abs(coord)
                    tmp1 = CDbl(Math.Floor(coord))
                    min = Math.Round((CDbl(coord) - tmp1) * 60, 3)
                    GPSval = String.Format("{0}{1}{3} {2}'", h, tmp1, min, ChrW(176))
            End Select
        Catch ex As Exception
        End Try
        Return GPSval
    End Function

    Private Sub CoordModecb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordModecb.SelectedIndexChanged
        ' The combo index is stored directly as the enum, so the list items must stay in the same
        ' order as enumCoordsMode.
        CoordMode = CoordModecb.SelectedIndex
        Call RefreshData()
    End Sub

    Private Sub ShowPictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPictureToolStripMenuItem.Click
        Call PreviewPhoto()
    End Sub

    ' Add to favorites
    Private Sub AddToFavoritesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToFavoritesToolStripMenuItem.Click
        ' An empty answer, which includes cancelling the InputBox, adds nothing.
        Dim input As String = InputBox(MDXML.Get_MessagesByID(78, "") & " " & GetCoords(lat, True) & ", " & GetCoords(lng, False), MDXML.Get_MessagesByID(79, ""), MDXML.Get_MessagesByID(80, "") & " " & GetCoords(lat, True) & ", " & GetCoords(lng, False))
        Dim max_index As Integer = 0
        Dim tb As ToolStripMenuItem = Nothing
        Dim coord As New Coordinate
        If input = "" Then Exit Sub

        Try
            ' The new item's index is the count of existing prefixed items; with two favourites it
            ' is named prefix & 2.
            For Each ts As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf (ts) Is ToolStripMenuItem Then
                    tb = ts
                    If tb.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        max_index += 1
                    End If
                End If
            Next
            coord = Nothing
            coord.Latitude = lat
            coord.Longitude = lng
            ' The Coordinate in Tag is what NavigateTo and SaveFav read back.
            tb = New ToolStripMenuItem(input, My.Resources.kmines, AddressOf NavigateTo)
            tb.Name = My.Settings.geotagger_favorites_prefix & max_index
            tb.Tag = coord

            ToolStripDropDownButton1.DropDownItems.Add(tb)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadFav()
        Dim FavName As String = ""
        Dim tb As ToolStripMenuItem = Nothing
        Dim coord As New Coordinate
        Dim org_thread As CultureInfo = Nothing
        Dim cnt As Integer = 0

        Try
            ' Parsing runs under culture ci, the same culture SaveFav writes with, so the
            ' separators match; the original culture is restored after the loop.
            org_thread = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci

            For Each fav As String In My.Settings.geotagger_favorites
                ' Entries are "name;lat;long"; the name is all fields but the last two, so it may hold
                ' a ';'. One malformed entry stops loading the rest, because the catch is outside the
                ' loop.
                Dim parts() As String = fav.Split(";"c)
                ' Example: "Home;x;50.1;14.4" gives the name "Home;x" and the last two fields as
                ' coordinates.
                FavName = String.Join(";", parts, 0, parts.Length - 2)
                coord = Nothing
                coord.Latitude = parts(parts.Length - 2)
                coord.Longitude = parts(parts.Length - 1)

                tb = New ToolStripMenuItem(FavName, My.Resources.kmines, AddressOf NavigateTo)
                tb.Name = My.Settings.geotagger_favorites_prefix & cnt
                tb.Tag = coord

                ToolStripDropDownButton1.DropDownItems.Add(tb)
                cnt += 1
                tb = Nothing
                coord = Nothing
            Next
        Catch ex As Exception
        End Try
        ' This runs after the Try, so the culture is restored even when an entry fails to parse.
        Threading.Thread.CurrentThread.CurrentCulture = org_thread
    End Sub

    Private Sub SaveFav()
        Dim coord As New Coordinate
        Dim linie As String = ""
        Dim tb As ToolStripMenuItem = Nothing
        Dim org_thread As CultureInfo = Nothing
        Try
            org_thread = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci

            ' The settings list is rebuilt from the menu, so the menu is the only source of
            ' favourites and deleted items disappear from storage.
            If My.Settings.geotagger_favorites IsNot Nothing Then My.Settings.geotagger_favorites.Clear()

            For Each ts As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf (ts) Is ToolStripMenuItem Then
                    tb = ts
                    If tb.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        coord = tb.Tag
                        ' Names are written unescaped; LoadFav rejoins every field except the last
                        ' two, so a ';' inside a name survives.
                        linie = String.Format("{0};{1};{2}", tb.Text, coord.Latitude, coord.Longitude)
                        My.Settings.geotagger_favorites.Add(linie)
                    End If
                End If
            Next
            My.Settings.Save()
        Catch ex As Exception
        End Try
        Threading.Thread.CurrentThread.CurrentCulture = org_thread
    End Sub

    ''' <summary>
    ''' Shared click handler for every favourite item; it moves both the picked point and the centre
    ''' to the stored coordinate and rebuilds the page.
    ''' </summary>
    Private Sub NavigateTo(ByVal sender As Object, ByVal e As EventArgs)
        Dim coord As New Coordinate
        Dim tb As ToolStripMenuItem = Nothing
        Try
            tb = CType(sender, ToolStripMenuItem)
            coord = tb.Tag
            lat = coord.Latitude
            lng = coord.Longitude

            CenterCoord = coord
            Call CreateAndLoadHTML(coord, False)
        Catch ex As Exception
        End Try
    End Sub

    ' clear favorites
    Private Sub ClearFavotesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFavotesToolStripMenuItem.Click
        Dim tb As ToolStripMenuItem = Nothing
        ' Names are collected first and removed afterwards, because removing items from
        ' DropDownItems during the For Each enumeration would throw.
        Dim ItemsToRemove As New ArrayList

        Try
            For Each ts As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf (ts) Is ToolStripMenuItem Then
                    tb = ts
                    If tb.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        ItemsToRemove.Add(tb.Name)
                    End If
                End If
            Next
            For Each tr As String In ItemsToRemove
                ToolStripDropDownButton1.DropDownItems.RemoveByKey(tr)
            Next
            My.Settings.geotagger_favorites.Clear()
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CreateAndLoadHTML(ByVal CenterCoord As Coordinate, ByVal ShowIcon As Boolean)
        Dim sw As StreamWriter = Nothing
        Dim FileContent As String = ""
        Dim UrlAdress As String = ""
        Dim MarkerPresent As String = ""
        Dim IconOnCenter As String = ""
        Dim GpxLoadTrackChange As String = ""
        Dim ShowWeatherIcon As String = ""
        Dim ShowWikiLayer As String = ""
        Dim ShowPanoramioLayer As String = ""
        Dim org_thread As CultureInfo = Nothing

        Try
            If ShowInitialHelp Then
                ' The help page is chosen from the current UI thread culture: Czech gets gt_cs and
                ' every other language gets gt_en.
                Dim lang As String = Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower

                If lang = "cs" Then
                    FileContent = My.Resources.gt_cs
                Else
                    FileContent = My.Resources.gt_en
                End If
            Else
                org_thread = Threading.Thread.CurrentThread.CurrentCulture
                ' Decimals and integers go into the template through implicit string conversion,
                ' so the culture is switched to ci for the whole replacement block.
                Threading.Thread.CurrentThread.CurrentCulture = ci

                If MarkerExists Then MarkerPresent = "setMarker();"

                If GPXFileLoaded Then GpxLoadTrackChange = "displayAllTracks();"
                ' A selected track overrides the all-tracks call, because it is assigned second.
                If TrackSelected Then GpxLoadTrackChange = "displayTrack();"
                If ShowIcon Then IconOnCenter = "showIcon();"
                If ShowWeather Then ShowWeatherIcon = "showWeather();"
                If ShowWiki Then ShowWikiLayer = "showWiki();"
                If ShowPanoramio Then ShowPanoramioLayer = "showPanoramio();"

                FileContent = My.Resources.gmaps
                FileContent = FileContent.Replace("%LANG%", My.Application.Culture.TwoLetterISOLanguageName)
                ' Both page dimensions are the browser control's size less 40 pixels.
                FileContent = FileContent.Replace("%WIDTH%", Me.WebBrowser1.Width - 40)
                FileContent = FileContent.Replace("%HEIGHT%", Me.WebBrowser1.Height - 40)
                FileContent = FileContent.Replace("%CENTER_LAT%", CenterCoord.Latitude)
                FileContent = FileContent.Replace("%CENTER_LONG%", CenterCoord.Longitude)

                FileContent = FileContent.Replace("%SETMARKER%", MarkerPresent)
                FileContent = FileContent.Replace("%SHOWICON%", IconOnCenter)
                FileContent = FileContent.Replace("%DISPLAYTRACK%", GpxLoadTrackChange)
                FileContent = FileContent.Replace("%DISPLAYWEATHER%", ShowWeatherIcon)
                FileContent = FileContent.Replace("%DISPLAYWIKI%", ShowWikiLayer)
                FileContent = FileContent.Replace("%DISPLAYPANORAMIO%", ShowPanoramioLayer)

                ' place marker variables
                FileContent = FileContent.Replace("%MARKLAT%", MarkerPosition.Latitude)
                FileContent = FileContent.Replace("%MARKLONG%", MarkerPosition.Longitude)
                FileContent = FileContent.Replace("%MARKER_URL%", My.Settings.geotagger_marker_url)
                FileContent = FileContent.Replace("%MARKER_SHADOW_URL%", My.Settings.geotagger_marker_shadow_url)

                ' photo variables
                FileContent = FileContent.Replace("%PHOTOICON_URL%", My.Settings.geotagger_photo_url)
                FileContent = FileContent.Replace("%PHOTOICON_SHADOW_URL%", My.Settings.geotagger_photo_shadow_url)
                FileContent = FileContent.Replace("%PHOTOLAT%", VybranaFotka.Latitude)
                FileContent = FileContent.Replace("%PHOTOLONG%", VybranaFotka.Longitude)
                FileContent = FileContent.Replace("%PHOTOINFO%", GetPhotoInfoBaloon)

                'weather variables
                FileContent = FileContent.Replace("%WEATHERLAT%", WeatherInfo.Latitude)
                FileContent = FileContent.Replace("%WEATHERLONG%", WeatherInfo.Longitude)
                FileContent = FileContent.Replace("%WEATHERICON_URL%", My.Settings.geotagger_weather_url)

                'wiki language
                FileContent = FileContent.Replace("%WIKILAYER%", String.Format("org.wikipedia.{0}", org_thread.TwoLetterISOLanguageName))

                ' GPS variables
                If GPXFileLoaded Then
                    If TrackSelected Then
                        FileContent = FileContent.Replace("%TRACKS%", GetTrackInJS(SelectedTrack, Not My.Settings.geotagger_map_detail_low))
                        FileContent = FileContent.Replace("%ALLTRACKS%", "")
                    Else
                        FileContent = FileContent.Replace("%TRACKS%", "")
                        FileContent = FileContent.Replace("%ALLTRACKS%", GetAllTracksInJS(Not My.Settings.geotagger_map_detail_low))
                    End If
                Else
                    FileContent = FileContent.Replace("%TRACKS%", "")
                    FileContent = FileContent.Replace("%ALLTRACKS%", "")
                End If

                Threading.Thread.CurrentThread.CurrentCulture = org_thread
            End If

            sw = New StreamWriter(tmp_file, False, Encoding.UTF8)
            sw.Write(FileContent)
            sw.Close()
            sw = Nothing
            ' Backslashes are turned into forward slashes so the local temp path forms a file URL.
            UrlAdress = "file://" & tmp_file.Replace("\", "/")
            Me.WebBrowser1.Navigate(UrlAdress)
        Catch ex As Exception
        End Try
        If org_thread IsNot Nothing Then Threading.Thread.CurrentThread.CurrentCulture = org_thread
    End Sub

    ''' <summary>
    ''' Returns the configured track JavaScript with its points written as GLatLng constructors,
    ''' plus optional start and end info markers.
    ''' </summary>
    Private Function GetTrackInJS(ByVal SelectedTrack As GPXUtilClass.GPXTrack, ByVal FullDetail As Boolean) As String
        Dim speed As New GPXUtilClass.GPXTrkPoint
        Dim start_trackpt As New GPXUtilClass.GPXTrkPoint
        Dim track_points As New ArrayList
        Dim smer As Integer = 1
        Dim LinkyList As String = ""
        Dim bod As Integer = 0

        Try
            ' Thinning applies only when low detail is requested and the track exceeds the limit;
            ' with 5000 points and a limit of 1000, the step is 5, so points 5, 10, … are kept.
            If SelectedTrack.TrackPoints.Count > My.Settings.geotagger_low_precision_limit And Not FullDetail Then
                ' CInt rounds half to even, so 2500/1000 gives a step of 2.
                smer = CInt(SelectedTrack.TrackPoints.Count / My.Settings.geotagger_low_precision_limit)
            Else
                smer = 1
            End If
            For Each gp As GPXUtilClass.GPXTrkPoint In SelectedTrack.TrackPoints
                bod += 1
                ' The counter resets after each kept point, so the first kept point is the step-th
                ' one, not point 0.
                If bod = smer Then
                    track_points.Add(String.Format("new GLatLng({0}, {1})", gp.Latitude, gp.Longitude))
                    bod = 0
                End If
            Next
            ' An empty track throws here, and the method then returns "" because nothing has been
            ' added yet; "speed" is the last point and anchors the end marker.
            start_trackpt = SelectedTrack.TrackPoints(0)
            speed = SelectedTrack.TrackPoints(SelectedTrack.TrackPoints.Count - 1)

            ' The template receives the joined points, the setting colour as an HTML colour
            ' string, the line width and the start coordinate, in argument order {0} to {4}.
            LinkyList = String.Format(My.Settings.geotagger_track_JS, Join(track_points.ToArray, ","), System.Drawing.ColorTranslator.ToHtml(System.Drawing.Color.FromArgb(My.Settings.geotagger_track_line_color)), My.Settings.geotagger_track_line_width, start_trackpt.Latitude, start_trackpt.Longitude)
            If My.Settings.geotagger_track_info_marker_show Then
                LinkyList &= String.Format(My.Settings.geotagger_track_info_marker_JS, "start", start_trackpt.Latitude, start_trackpt.Longitude, My.Settings.geotagger_track_marker_start_url, "Track <b>" & EncodeInfoText(SelectedTrack.Name) & "</b><br />Length: " & Math.Round(gpxclass.GetTrackLength(SelectedTrack), 2) & " m<br />Start " & start_trackpt.Datum.ToShortDateString & " " & start_trackpt.Datum.ToShortTimeString)
                LinkyList &= String.Format(My.Settings.geotagger_track_info_marker_JS, "end", speed.Latitude, speed.Longitude, My.Settings.geotagger_track_marker_end_url, "Track <b>" & EncodeInfoText(SelectedTrack.Name) & "</b><br />Length: " & Math.Round(gpxclass.GetTrackLength(SelectedTrack), 2) & " m<br />End " & speed.Datum.ToShortDateString & " " & speed.Datum.ToShortTimeString)
            End If

        Catch ex As Exception
        End Try
        Return LinkyList
    End Function

    ''' <summary>
    ''' HTML-encodes text for the info markers and balloon, and also turns backslash, CR and LF into
    ''' numeric entities, so "A\B" becomes "A&amp;#92;B"; a null input gives "".
    ''' </summary>
    Private Function EncodeInfoText(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return System.Net.WebUtility.HtmlEncode(text).Replace("\", "&#92;").Replace(vbCr, "&#13;").Replace(vbLf, "&#10;")
    End Function

    Private Function GetAllTracksInJS(ByVal FullDetail As Boolean) As String
        Dim LinkyList As String = ""
        Try
            ' The tracks of the selected GPX file are concatenated; a failure stops the loop but
            ' keeps the script already built.
            For Each track As GPXUtilClass.GPXTrack In gpxclass.GPXTracks(GPXfilenameSelected).Values
                LinkyList &= GetTrackInJS(track, FullDetail)
            Next
        Catch ex As Exception

        End Try
        Return LinkyList
    End Function

    ''' <summary>
    ''' Fills the PhotoInfoBaloon template for the selected photo; no filename means no balloon and
    ''' an empty %PHOTOINFO%.
    ''' </summary>
    Private Function GetPhotoInfoBaloon() As String
        Dim OutFile As String = ""
        Dim geonames As String = ""
        Try
            If VybranaFotka.Filename = "" Then Return ""
            OutFile = My.Resources.PhotoInfoBaloon
            OutFile = OutFile.Replace("%PHOTOICONURL%", My.Settings.geotagger_photo_url)
            OutFile = OutFile.Replace("%FILENAME%", Path.GetFileName(VybranaFotka.Filename))
            ' Each backslash in the path is replaced by two forward slashes.
            OutFile = OutFile.Replace("%FILEPATH%", VybranaFotka.Filename.Replace("\", "//"))
            OutFile = OutFile.Replace("%WIDTH%", My.Settings.geotagger_infowindow_img_w)
            OutFile = OutFile.Replace("%HEIGHT%", My.Settings.geotagger_infowindow_img_h)
            OutFile = OutFile.Replace("%ALTTEXT%", "located by MetaEditor")
            OutFile = OutFile.Replace("%DATE%", VybranaFotka.Datum.ToString("d"))
            OutFile = OutFile.Replace("%LAT%", GetCoords(VybranaFotka.Latitude, True))
            OutFile = OutFile.Replace("%LONG%", GetCoords(VybranaFotka.Longitude, False))
            If My.Settings.geotagger_geonames_on Then
                ' The geonames line is included only when the setting is on; otherwise %GEONAMES%
                ' is emptied.
                geonames = String.Format("{0}, {1}<br />{2} km from {3}", EncodeInfoText(VybranaFotka.GeonamesData.Country), EncodeInfoText(VybranaFotka.GeonamesData.Region), VybranaFotka.GeonamesData.Distance, EncodeInfoText(VybranaFotka.GeonamesData.Nearest))
            End If
            OutFile = OutFile.Replace("%GEONAMES%", geonames)
            ' Quotes become &quot; and line breaks are removed, so the balloon is a single line
            ' with no double quote when it is placed into %PHOTOINFO%.
            OutFile = OutFile.Replace("""", "&quot;")
            OutFile = OutFile.Replace(vbCr, "")
            OutFile = OutFile.Replace(vbLf, "")
        Catch ex As Exception
        End Try

        Return OutFile
    End Function

End Class
