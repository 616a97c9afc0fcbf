' Builds and drives the geotagging map: it writes a filled-in HTML template to a temporary file,
' loads it into WebBrowser1, and then reads coordinates back out of hidden page elements on each
' timer tick. Values pass between the page and the form as text, so every number written into the
' page or parsed back is converted while the culture ci is current, and the previous culture is
' restored afterwards. The tick handler turns those page values into the marker position, an
' optional altitude lookup, status bar text and button states. Favorites are menu items whose Tag
' holds a Coordinate; they are saved to and loaded from settings as "text;lat;long" strings.
Imports System.Drawing
Imports BenjaminSchroeter
Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pulls the number out of an element's outer HTML by splitting it on spaces and then each
    ''' lowercased token on "=". For example, a token "value=50.0875" yields 50.0875. If several
    ''' tokens have the key "value", the last one wins. A token "value" with no "=" or text that
    ''' cannot be converted throws, and the method returns whatever was parsed before that, which is
    ''' usually 0.
    ''' </summary>
    Private Function GetGPSvalue(ByVal OutHTML As String) As Double
        Dim retval As Double = 0
        Dim tmp() As String = Nothing
        Dim ditem As String
        Dim sava_culture As Globalization.CultureInfo = Nothing
        Try
            sava_culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci
            For Each ditem In OutHTML.Split(" ")
                tmp = ditem.ToLower.Split("=")
                If tmp(0) = "value" Then retval = CDbl(tmp(1))
            Next
        Catch ex As Exception
        End Try
        ' This runs after the Try, so the thread culture is restored even when parsing failed.
        Threading.Thread.CurrentThread.CurrentCulture = sava_culture
        Return retval
    End Function

    ''' <summary>
    ''' Polls the page, which cannot call back into the form, so the timer is how user actions on
    ''' the map reach the form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim dummyCoord As New funkce.Coordinate
        Try
            ' NextStepVal and NotShowAgainVal exist only on the help page. On the map page both
            ' read as 0, so this branch is skipped there.
            Dim nextstep As Decimal = GetValFromHTML("NextStepVal")
            Dim notshowagain As Decimal = GetValFromHTML("NotShowAgainVal")
            If nextstep = 1 Then
                ShowInitialHelp = False
                ' The help setting stays on only when the page's "don't show again" value is 0.
                My.Settings.geotagger_display_help = notshowagain.Equals(0)
                My.Settings.Save()
                CreateAndLoadHTML(CenterCoord)
            End If
        Catch
        End Try

        If My.Settings.geotagger_turn_off_altitude_calc Then
            alt = 0
        Else
            ' Both sides of the comparison must be read before the lat and lng fields are
            ' overwritten further down. Otherwise the change in position would never be seen.
            If (GetValFromHTML("lat") <> lat) Or (GetValFromHTML("long") <> lng) Then
                status.Text = funkce.MDXML.Get_MessagesByID(119, "")
                status.Image = My.Resources.Resources.run16
                ' DoEvents repaints the status bar so the busy message shows while the web request
                ' blocks the UI thread.
                My.Application.DoEvents()
                Try
                    ' A 0 on either axis means no marker (see GetValFromHTML), so no elevation is
                    ' requested. If the service call fails, alt keeps its previous value.
                    If GetValFromHTML("lat") <> 0 And GetValFromHTML("long") <> 0 Then
                        alt = Geonames.GeoNamesOrgWebservice.GetElevation(GetValFromHTML("lat"), GetValFromHTML("long"), Geonames.ElevationModel.SRTM3)
                    End If
                Catch ex As Exception
                End Try
                status.Text = ""
                status.Image = Nothing
            End If
        End If
        ' The weather panel is refreshed only when the position has changed, which limits it to
        ' one refresh per marker move.
        If ShowWeather And ((GetValFromHTML("lat") <> lat) Or (GetValFromHTML("long") <> lng)) Then UpdateWeatherPanel(GetValFromHTML("lat"), GetValFromHTML("long"))

        lat = GetValFromHTML("lat")
        lng = GetValFromHTML("long")
        dummyCoord.Latitude = GetValFromHTML("clat")
        dummyCoord.Longitude = GetValFromHTML("clong")
        ' The page's centre is adopted only when both values are nonzero, so a missing element
        ' does not move the saved centre to 0,0.
        If (dummyCoord.Latitude <> 0 And dummyCoord.Longitude <> 0) Then CenterCoord = dummyCoord
        status_lat.Text = "LAT:  " & GetCoords(lat, True)
        status_long.Text = "LONG:  " & GetCoords(lng, False)
        status_alt.Text = String.Format("ALT: {0} m", alt)
        ' A coordinate of exactly 0 on either axis is treated as no marker at all.
        If (lng <> 0 And lat <> 0) Then
            MarkerExists = True
            MarkerPosition.Latitude = lat
            MarkerPosition.Longitude = lng
            MarkerPosition.Altitude = alt
        Else
            MarkerExists = False
        End If
        AssignToPinBtn.Enabled = MarkerExists And (DataGridView2.SelectedRows.Count > 0)
        ToolStripButton7.Enabled = GPXFileLoaded And (DataGridView2.SelectedRows.Count > 0)
        AddToFavoritesToolStripMenuItem.Enabled = MarkerExists
    End Sub

    ''' <summary>
    ''' Returns 0 when the element is absent, the document is not loaded yet, which throws and is
    ''' caught, or the value cannot be parsed. Callers treat 0 as "no value".
    ''' </summary>
    Private Function GetValFromHTML(ByVal HtmlName As String) As Decimal
        Dim retval As Decimal = 0
        Dim el As HtmlElement = Nothing
        Try
            el = WebBrowser1.Document.GetElementById(HtmlName)
            If Not (el Is Nothing) Then
                retval = CDec(GetGPSvalue(el.OuterHtml))
            End If
        Catch ex As Exception
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Rewrites the text latitude and longitude columns of every file row from the PhotoInfo object
    ''' stored in that row, using the current CoordMode. Rows where either coordinate is 0 keep
    ''' their existing text.
    ''' </summary>
    Private Sub RefreshData()
        If files_dt Is Nothing Then Exit Sub

        For Each dr As GPS_files.filesRow In files_dt.Rows
            Dim info As PhotoInfo = CType(dr.photoinfo, PhotoInfo)
            If (info.Latitude <> 0) And (info.Longitude <> 0) Then
                dr.latitude = GetCoords(info.Latitude, True)
                dr.longitude = GetCoords(info.Longitude, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats a decimal coordinate for display. If an exception occurs, or CoordMode matches no
    ''' case, the result is the plain number converted to text.
    ''' </summary>
    Private Function GetCoords(ByVal coord As Decimal, ByVal isLatitude As Boolean) As String
        Dim retval As String = coord
        Dim udrz_sirky As Char = ""
        Try
            Select Case CoordMode
                Case enumCoordsMode.Deg
                    ' A value of exactly 0 falls into the else branches, so it is labelled S or W.
                    If isLatitude Then
                        If coord > 0 Then
                            udrz_sirky = "N"
                        Else
                            udrz_sirky = "S"
                        End If
                    Else
                        If coord > 0 Then
                            udrz_sirky = "E"
                        Else
                            udrz_sirky = "W"
                        End If
                    End If
                    coord = Math.Abs(coord)
                    ' Splits the value into whole degrees, whole minutes and rounded seconds. For
                    ' example, 50.0875 gives 50, then floor(5.25) = 5 minutes, then round(3600 ×
                    ' 0.0041667) = 15 seconds.
                    Dim st As Double = Math.Floor(coord)
                    Dim minuty As Double = Math.Floor((CDbl(coord) - st) * 60)
                    Dim sekundy As Double = Math.Round(3600 * (CDbl(coord) - (st + minuty / 60)))
                    ' Rounding can push the seconds up to 60. For example, 10.99999 gives 59
                    ' minutes and 60 seconds, which carries to 11° 0' 0".
                    If sekundy >= 60 Then
                        sekundy -= 60
                        minuty += 1
                        If minuty >= 60 Then
                            minuty -= 60
                            st += 1
                        End If
                    End If
                    ' The placeholders are not in order: {4} is the degree sign placed right after
                    ' the degrees, and {3} is the hemisphere letter at the end.
                    retval = String.Format("{0}{4} {1}' {2}"" {3}", st, minuty, sekundy, udrz_sirky, ChrW(176))
                Case enumCoordsMode.Dec
                    retval = Math.Round(coord, 4) & ChrW(176)
                Case enumCoordsMode.GPS
                    ' GPS mode shows the sign as a leading space or "-", followed by degrees and
                    ' decimal minutes. For example, -14.4213 becomes "-14° 25.278'". A value of 0
                    ' also gets the "-" prefix.
                    If coord > 0 Then
                        udrz_sirky = " "
                    Else
                        udrz_sirky = "-"
                    End If
                    coord = Math.Abs(coord)
                    Dim st As Double = Math.Floor(coord)
                    Dim minuty As Double = Math.Round((CDbl(coord) - st) * 60, 3)
                    retval = String.Format("{0}{1}{3} {2}'", udrz_sirky, st, minuty, ChrW(176))
            End Select
        Catch ex As Exception
        End Try
        Return retval
    End Function

    Private Sub CoordModecb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordModecb.SelectedIndexChanged
        ' The combo box index is cast straight to the enum, so the item order in CoordModecb must
        ' match the order of enumCoordsMode.
        CoordMode = CType(CoordModecb.SelectedIndex, enumCoordsMode)
        ' Only the grid rows are reformatted here. The status bar coordinates pick up the new mode
        ' on the next timer tick.
        RefreshData()
    End Sub

    Private Sub ShowPictureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowPictureToolStripMenuItem.Click
        PreviewPhoto()
    End Sub

    Private Sub AddToFavoritesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddToFavoritesToolStripMenuItem.Click
        ' Prompts for a name, with the current marker coordinates in both the prompt and the
        ' default text. Cancelling or clearing the box returns an empty string, which aborts.
        Dim addresstxt As String = InputBox(funkce.MDXML.Get_MessagesByID(78, "") & " " & GetCoords(lat, True) & ", " & GetCoords(lng, False), funkce.MDXML.Get_MessagesByID(79, ""), funkce.MDXML.Get_MessagesByID(80, "") & " " & GetCoords(lat, True) & ", " & GetCoords(lng, False))
        Dim max As Integer = 0
        Dim T As ToolStripMenuItem = Nothing
        Dim TP As New funkce.Coordinate
        If addresstxt = "" Then
            Exit Sub
        End If
        Try
            ' Counts the existing favorite items, which are recognised by the name prefix, so the
            ' new item is named with the next index.
            For Each TE As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf TE Is ToolStripMenuItem Then
                    T = DirectCast(TE, ToolStripMenuItem)
                    If T.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        max += 1
                    End If
                End If
            Next
            TP = New funkce.Coordinate
            TP.Latitude = lat
            TP.Longitude = lng
            T = New ToolStripMenuItem(addresstxt, My.Resources.Resources.kmines, AddressOf NavigateTo)
            T.Name = My.Settings.geotagger_favorites_prefix & max
            ' The Coordinate in Tag is what NavigateTo and SaveFav read back. The new item is only
            ' in the menu until SaveFav writes the settings.
            T.Tag = TP
            ToolStripDropDownButton1.DropDownItems.Add(T)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the favorite menu items from the settings strings. Parsing happens under ci, the
    ''' same culture SaveFav writes with.
    ''' </summary>
    Private Sub LoadFav()
        Dim txt As String = ""
        Dim mnu As ToolStripMenuItem = Nothing
        Dim TP As New funkce.Coordinate
        Dim sava_culture As Globalization.CultureInfo = Nothing
        Dim i As Integer = 0
        Try
            sava_culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci
            For Each rad As String In My.Settings.geotagger_favorites
                Dim parts() As String = rad.Split(";"c)
                ' Everything except the last two fields is joined back together, so a name may
                ' itself contain ";". For example, "Home; garden;50.08;14.42" gives the name
                ' "Home; garden". An entry with fewer than two fields throws, and because the Try
                ' encloses the whole loop, the remaining entries are not loaded.
                txt = String.Join(";", parts, 0, parts.Length - 2)
                TP = New funkce.Coordinate
                TP.Latitude = CDec(parts(parts.Length - 2))
                TP.Longitude = CDec(parts(parts.Length - 1))
                mnu = New ToolStripMenuItem(txt, My.Resources.Resources.kmines, AddressOf NavigateTo)
                ' Items are numbered in load order, which is the same scheme AddToFavorites uses
                ' for new items.
                mnu.Name = My.Settings.geotagger_favorites_prefix & i
                mnu.Tag = TP
                ToolStripDropDownButton1.DropDownItems.Add(mnu)
                i += 1
                mnu = Nothing
                TP = New funkce.Coordinate
            Next
        Catch ex As Exception
        End Try
        Threading.Thread.CurrentThread.CurrentCulture = sava_culture
    End Sub

    ''' <summary>
    ''' Replaces the stored favorites with one "text;lat;long" string for each prefixed menu item,
    ''' in menu order, and then saves the settings.
    ''' </summary>
    Private Sub SaveFav()
        Dim rr As String = ""
        Dim TP As New funkce.Coordinate
        Dim txt As String = ""
        Dim mnu As ToolStripMenuItem = Nothing
        Dim sava_culture As Globalization.CultureInfo = Nothing
        Try
            sava_culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci
            ' The list is cleared before rewriting, so a favorite removed from the menu also
            ' disappears from the settings.
            If Not (My.Settings.geotagger_favorites Is Nothing) Then My.Settings.geotagger_favorites.Clear()
            For Each item As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf item Is ToolStripMenuItem Then
                    mnu = CType(item, ToolStripMenuItem)
                    If mnu.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        TP = CType(mnu.Tag, funkce.Coordinate)
                        rr = String.Format("{0};{1};{2}", mnu.Text, TP.Latitude, TP.Longitude)
                        My.Settings.geotagger_favorites.Add(rr)
                    End If
                End If
            Next
            My.Settings.Save()
        Catch ex As Exception
        End Try
        Threading.Thread.CurrentThread.CurrentCulture = sava_culture
    End Sub

    ''' <summary>
    ''' Shared click handler for all favorite items. It moves the marker and the centre to the
    ''' item's Tag coordinate and rebuilds the page there. The next timer tick then reads the same
    ''' values back from the page.
    ''' </summary>
    Private Sub NavigateTo(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TP As New funkce.Coordinate
        Dim mnu As ToolStripMenuItem = Nothing
        Try
            mnu = CType(sender, ToolStripMenuItem)
            TP = CType(mnu.Tag, funkce.Coordinate)
            lat = TP.Latitude
            lng = TP.Longitude
            CenterCoord = TP
            CreateAndLoadHTML(TP)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ClearFavotesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFavotesToolStripMenuItem.Click
        Dim mnu As ToolStripMenuItem = Nothing
        Dim mnll As New ArrayList
        Try
            ' Names are collected first and removed in a second loop, because removing items while
            ' enumerating DropDownItems would break the enumeration.
            For Each item As ToolStripItem In ToolStripDropDownButton1.DropDownItems
                If TypeOf item Is ToolStripMenuItem Then
                    mnu = CType(item, ToolStripMenuItem)
                    If mnu.Name.StartsWith(My.Settings.geotagger_favorites_prefix) Then
                        mnll.Add(mnu.Name)
                    End If
                End If
            Next
            For Each item As String In mnll
                ' RemoveByKey matches on the item's Name, which is the prefixed name assigned when
                ' the item was created.
                ToolStripDropDownButton1.DropDownItems.RemoveByKey(item)
            Next
            My.Settings.geotagger_favorites.Clear()
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The CenterCoord parameter hides the field of the same name, so the page is centred on the
    ''' argument. On the help path, sava_culture stays Nothing and the culture is never changed.
    ''' </summary>
    Private Sub CreateAndLoadHTML(ByVal CenterCoord As funkce.Coordinate, Optional ByVal ShowIcon As Boolean = False)
        Dim sw As IO.StreamWriter = Nothing
        Dim html As String = ""
        Dim url As String = ""
        Dim DisplayIcon As String = ""
        Dim TrackDisplay As String = ""
        Dim SetMarker As String = ""
        Dim displayWeather As String = ""
        Dim displayWiki As String = ""
        Dim displayPanoramio As String = ""
        Dim sava_culture As Globalization.CultureInfo = Nothing
        Try
            If ShowInitialHelp Then
                ' The help page language follows the current thread culture: Czech gets its own
                ' page, and every other language gets English.
                Select Case Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName.ToLower
                    Case "cs"
                        html = My.Resources.gt_cs
                    Case Else
                        html = My.Resources.gt_en
                End Select
            Else
                sava_culture = Threading.Thread.CurrentThread.CurrentCulture
                ' The placeholder values below are numbers that turn into text under ci. The page
                ' later returns them through GetGPSvalue, which parses them under the same
                ' culture.
                Threading.Thread.CurrentThread.CurrentCulture = ci
                ' Each feature flag becomes either a JavaScript call placed into the template or
                ' an empty string that leaves it out.
                If MarkerExists Then SetMarker = "setMarker();"
                If GPXFileLoaded Then TrackDisplay = "displayAllTracks();"
                ' A selected track takes priority over showing all tracks of the loaded file.
                If TrackSelected Then TrackDisplay = "displayTrack();"
                If ShowIcon Then DisplayIcon = "showIcon();"
                If ShowWeather Then displayWeather = "showWeather();"
                If ShowWiki Then displayWiki = "showWiki();"
                If ShowPanoramio Then displayPanoramio = "showPanoramio();"
                html = My.Resources.gmaps
                html = html.Replace("%LANG%", My.Application.Culture.TwoLetterISOLanguageName)
                ' The map is sized 40 pixels smaller than the browser control in each direction.
                html = html.Replace("%WIDTH%", WebBrowser1.Width - 40)
                html = html.Replace("%HEIGHT%", WebBrowser1.Height - 40)
                html = html.Replace("%CENTER_LAT%", CenterCoord.Latitude)
                html = html.Replace("%CENTER_LONG%", CenterCoord.Longitude)
                html = html.Replace("%SETMARKER%", SetMarker)
                html = html.Replace("%SHOWICON%", DisplayIcon)
                html = html.Replace("%DISPLAYTRACK%", TrackDisplay)
                html = html.Replace("%DISPLAYWEATHER%", displayWeather)
                html = html.Replace("%DISPLAYWIKI%", displayWiki)
                html = html.Replace("%DISPLAYPANORAMIO%", displayPanoramio)
                html = html.Replace("%MARKLAT%", MarkerPosition.Latitude)
                html = html.Replace("%MARKLONG%", MarkerPosition.Longitude)
                html = html.Replace("%MARKER_URL%", My.Settings.geotagger_marker_url)
                html = html.Replace("%MARKER_SHADOW_URL%", My.Settings.geotagger_marker_shadow_url)
                html = html.Replace("%PHOTOICON_URL%", My.Settings.geotagger_photo_url)
                html = html.Replace("%PHOTOICON_SHADOW_URL%", My.Settings.geotagger_photo_shadow_url)
                html = html.Replace("%PHOTOLAT%", VybranaFotka.Latitude)
                html = html.Replace("%PHOTOLONG%", VybranaFotka.Longitude)
                html = html.Replace("%PHOTOINFO%", GetPhotoInfoBaloon())
                html = html.Replace("%WEATHERLAT%", WeatherInfo.Latitude)
                html = html.Replace("%WEATHERLONG%", WeatherInfo.Longitude)
                html = html.Replace("%WEATHERICON_URL%", My.Settings.geotagger_weather_url)
                ' The Wikipedia layer uses the user's saved culture, not ci, so the layer matches
                ' the user's language.
                html = html.Replace("%WIKILAYER%", String.Format("org.wikipedia.{0}", sava_culture.TwoLetterISOLanguageName))

                If GPXFileLoaded Then
                    If TrackSelected Then
                        ' The track data goes into %TRACKS% or %ALLTRACKS% to match the display
                        ' call chosen above. The other placeholder is always blanked.
                        html = html.Replace("%TRACKS%", GetTrackInJS(SelectedTrack, Not My.Settings.geotagger_map_detail_low))
                        html = html.Replace("%ALLTRACKS%", "")
                    Else
                        html = html.Replace("%TRACKS%", "")
                        html = html.Replace("%ALLTRACKS%", GetAllTracksInJS(Not My.Settings.geotagger_map_detail_low))
                    End If
                Else
                    html = html.Replace("%TRACKS%", "")
                    html = html.Replace("%ALLTRACKS%", "")
                End If
                Threading.Thread.CurrentThread.CurrentCulture = sava_culture
            End If
            sw = New IO.StreamWriter(tmp_file, False, System.Text.Encoding.UTF8)
            sw.Write(html)
            sw.Close()
            sw = Nothing
            url = "file://" & tmp_file.Replace("\", "/")
            WebBrowser1.Navigate(url)
        Catch ex As Exception
        End Try
        ' Restores the culture here as well, for the case where an exception skipped the restore
        ' inside the Try.
        If sava_culture IsNot Nothing Then Threading.Thread.CurrentThread.CurrentCulture = sava_culture
    End Sub

    ''' <summary>
    ''' Builds the JavaScript for one track from the geotagger_track_JS setting, plus optional start
    ''' and end info markers. An empty track throws at Item(0) and returns "".
    ''' </summary>
    Private Function GetTrackInJS(ByVal SelectedTrack As EXIFeditor.GPXUtilClass.GPXTrack, ByVal FullDetail As Boolean) As String
        Dim FirstPoint As New EXIFeditor.GPXUtilClass.GPXTrkPoint
        Dim LastPoint As New EXIFeditor.GPXUtilClass.GPXTrkPoint
        Dim p As EXIFeditor.GPXUtilClass.GPXTrkPoint = Nothing
        Dim allpoints As New ArrayList()
        Dim pointStep As Integer = 1
        Dim Trackcode As String = ""
        Dim tmp As Integer = 0
        Try

            ' In low-detail mode, long tracks are thinned. For example, 2500 points with a limit
            ' of 1000 gives CInt(2.5) = 2, so every second point is kept.
            If (SelectedTrack.TrackPoints.Count > My.Settings.geotagger_low_precision_limit) And (Not FullDetail) Then
                pointStep = CInt(SelectedTrack.TrackPoints.Count / My.Settings.geotagger_low_precision_limit)
            Else
                pointStep = 1
            End If

            For Each p In SelectedTrack.TrackPoints
                tmp = tmp + 1
                ' The kept points are the pointStep-th, the 2×pointStep-th and so on, so the first
                ' point is drawn only when pointStep is 1.
                If tmp = pointStep Then
                    allpoints.Add(String.Format("new GLatLng({0}, {1})", p.Latitude, p.Longitude))
                    tmp = 0
                End If

            Next
            FirstPoint = SelectedTrack.TrackPoints.Item(0)
            LastPoint = SelectedTrack.TrackPoints.Item(SelectedTrack.TrackPoints.Count - 1)
            ' The placeholders in the setting are {0} for the joined GLatLng list, {1} for the
            ' HTML colour, {2} for the line width, and {3} and {4} for the first point.
            Trackcode = String.Format(My.Settings.geotagger_track_JS, Join(allpoints.ToArray, ","), ColorTranslator.ToHtml(Color.FromArgb(My.Settings.geotagger_track_line_color)), My.Settings.geotagger_track_line_width, FirstPoint.Latitude, FirstPoint.Longitude)
            If My.Settings.geotagger_track_info_marker_show Then
                ' The track name is HTML-encoded because it is inserted into the HTML of the
                ' marker popup.
                Dim trackNameHtml As String = System.Net.WebUtility.HtmlEncode(SelectedTrack.Name)
                Trackcode &= String.Format(My.Settings.geotagger_track_info_marker_JS, "start", FirstPoint.Latitude, FirstPoint.Longitude, My.Settings.geotagger_track_marker_start_url, "Track <b>" & trackNameHtml & "</b><br />Length: " & Math.Round(gpxclass.GetTrackLength(SelectedTrack), 2) & " m<br />Start " & FirstPoint.Datum.ToShortDateString & " " & FirstPoint.Datum.ToShortTimeString)
                Trackcode &= String.Format(My.Settings.geotagger_track_info_marker_JS, "end", LastPoint.Latitude, LastPoint.Longitude, My.Settings.geotagger_track_marker_end_url, "Track <b>" & trackNameHtml & "</b><br />Length: " & Math.Round(gpxclass.GetTrackLength(SelectedTrack), 2) & " m<br />End " & LastPoint.Datum.ToShortDateString & " " & LastPoint.Datum.ToShortTimeString)
            End If
        Catch ex As Exception
        End Try

        Return Trackcode
    End Function

    ''' <summary>
    ''' Concatenates the JavaScript of every track in the selected GPX file. If an exception occurs,
    ''' the code built so far is returned.
    ''' </summary>
    Private Function GetAllTracksInJS(ByVal FullDetail As Boolean) As String
        Dim ttt As String = ""
        Try
            For Each track As EXIFeditor.GPXUtilClass.GPXTrack In gpxclass.Item(GPXfilenameSelected).Values
                ttt &= GetTrackInJS(track, FullDetail)
            Next
        Catch ex As Exception
        End Try
        Return ttt
    End Function

End Class
