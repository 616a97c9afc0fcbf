' Geotagger window logic: it builds the HTML for the map's photo and weather balloons from
' resource templates, reacts to toolbar, menu and grid events, loads GPX track files into a tree,
' and writes positions back into photo metadata. The rows of files_dt carry each photo's PhotoInfo
' in their photoinfo column, and most handlers read or update it there. VybranaFotka holds the
' photo whose balloon is shown, and CenterCoord and MarkerPosition hold the map centre and
' pushpin. Map redraws go through CreateAndLoadHTML. SaveGPS writes only photos flagged IsChanged
' and clears the flag when the write log comes back empty.
Imports ImageProcessing.TIFF
Imports System.IO
Imports EXIFeditor.EXIFeditor
Imports EXIFeditor.EXIFeditor.Metadata
Imports System.Collections.Concurrent
Imports EXIFeditor.GeoNames
Imports System.Windows

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the PhotoInfoBaloon template by plain text replacement of %NAME% placeholders from
    ''' VybranaFotka and settings. An empty filename gives an empty balloon. On any exception the
    ''' Catch is empty, so the caller gets the template with whatever replacements were done up to
    ''' that point.
    ''' </summary>
    Function GetPhotoInfoBaloon() As String
        Dim t As String
        Dim GeonamesData As String
        t = ""
        GeonamesData = ""
        Try
            If VybranaFotka.Filename = "" Then Return ""
            t = My.Resources.PhotoInfoBaloon
            t = t.Replace("%PHOTOICONURL%", My.Settings.geotagger_photo_url)
            t = t.Replace("%FILENAME%", Path.GetFileName(VybranaFotka.Filename))
            t = t.Replace("%FILEPATH%", VybranaFotka.Filename.Replace("\", "//"))
            t = t.Replace("%WIDTH%", My.Settings.geotagger_infowindow_img_w)
            t = t.Replace("%HEIGHT%", My.Settings.geotagger_infowindow_img_h)
            t = t.Replace("%ALTTEXT%", "located by MetaEditor")

            t = t.Replace("%DATE%", VybranaFotka.Datum.ToString("d"))
            ' The Boolean argument tells GetCoords whether it is formatting a latitude (True) or a
            ' longitude (False).
            t = t.Replace("%LAT%", GetCoords(VybranaFotka.Latitude, True))
            t = t.Replace("%LONG%", GetCoords(VybranaFotka.Longitude, False))

            If My.Settings.geotagger_geonames_on Then
                ' Builds "country, region<br />distance km from nearest" from the photo's
                ' GeonamesData, only when the geonames setting is on.
                GeonamesData = String.Format("{0}, {1}<br />{2} km from {3}", VybranaFotka.GeonamesData.Country, VybranaFotka.GeonamesData.Region, VybranaFotka.GeonamesData.Distance, VybranaFotka.GeonamesData.Nearest)
            End If

            ' This runs even when the setting is off, so %GEONAMES% is replaced with an empty
            ' string and never shows literally.
            t = t.Replace("%GEONAMES%", GeonamesData)

            ' Double quotes become &quot; and CR/LF are removed, so the balloon is a single line
            ' with no raw double quote.
            t = t.Replace("""", "&quot;")
            t = t.Replace(vbCr, "")
            t = t.Replace(vbLf, "")
        Catch ex As Exception

        End Try
        Return t
    End Function

    ''' <summary>
    ''' Same template pattern as the photo balloon, filled from WeatherInfo. It returns an empty
    ''' string when ShowWeather is off, and on an exception it returns the partly filled text.
    ''' </summary>
    Function GetWeatherInfoBaloon() As String
        Dim t As String
        Dim GeonamesData As String
        t = ""
        GeonamesData = ""
        Try
            If Not ShowWeather Then Return ""

            t = My.Resources.WeatherInfoBaloon

            t = t.Replace("%WEATHERICON_URL%", "c://temp//w.png")
            t = t.Replace("%TEMPERATURE%", WeatherInfo.Temperature)
            t = t.Replace("%HUMIDITY%", WeatherInfo.Humidity)
            t = t.Replace("%WIND%", WeatherInfo.Wind)
            t = t.Replace("%CLOUDS%", WeatherInfo.Clouds)
            t = t.Replace("%CONDITION%", WeatherInfo.Condition)
            t = t.Replace("%WEATHERDATE%", WeatherInfo.WeatherDate)
            t = t.Replace("%STATIONNAME%", WeatherInfo.StationName)

            ' Same escaping as the photo balloon, so the result is one line with no raw double
            ' quote.
            t = t.Replace("""", "&quot;")
            t = t.Replace(vbCr, "")
            t = t.Replace(vbLf, "")

        Catch ex As Exception

        End Try
        Return t
    End Function


    ''' <summary>
    ''' Redraws the map HTML around the current centre so it fits the new browser size.
    ''' </summary>
    Private Sub WebBrowser1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.Resize
        CreateAndLoadHTML(CenterCoord, False)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Drops the pushpin at the current map centre, copying all three coordinates. MarkerExists
        ' is what later enables the assign-to-pushpin commands in DataGridView2_CellContentClick.
        MarkerExists = True
        MarkerPosition.Latitude = CenterCoord.Latitude
        MarkerPosition.Longitude = CenterCoord.Longitude
        MarkerPosition.Altitude = CenterCoord.Altitude
        CreateAndLoadHTML(CenterCoord, False)
    End Sub

    Private Sub ShowOnMapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowOnMapToolStripMenuItem.Click
        ShowOnMap()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' The help flag only takes effect through the redraw that follows.
        ShowInitialHelp = True
        CreateAndLoadHTML(CenterCoord, False)
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Assigns the position to every row, overwriting any coordinates a photo already has.
        For Each n As GPS_files.filesRow In files_dt.Rows
            SetGPS2Item(n)
        Next
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim n As GPS_files.filesRow
        Dim phi As New PhotoInfo

        For Each n In files_dt.Rows
            Try
                phi = CType(n.photoinfo, PhotoInfo)
                ' Only rows whose latitude and longitude are both 0 count as untagged and get a
                ' position. A row whose photoinfo can't be cast is skipped by the empty Catch.
                If phi.Latitude = 0 And phi.Longitude = 0 Then SetGPS2Item(n)
            Catch ex As System.Exception
            End Try
        Next
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim f As New geotagger_options
        f.ShowDialog(Me)

        ' The custom timezone is handed to gpxclass when files are loaded (see
        ' ToolStripButton11_Click), so already loaded tracks are offered for reload (message 134)
        ' only when the timezone changed and at least one GPX file is loaded.
        If f.TimezoneHasBeenChanged And gpxclass.GPXFilenamesLoaded.Count > 0 Then
            If MsgBox(MDXML.Get_MessagesByID(134, ""), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ReloadGPX()
            End If
        End If
        ZobrazPredvolby()
        f.Dispose()
    End Sub

    Private Sub save_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save_btn.Click
        SaveGPS()
    End Sub

    ''' <summary>
    ''' Shows the save dialog. For each photo flagged IsChanged, it reads the file's metadata and
    ''' collects one PopisZmen change per checked option in p. It then writes them in one call and
    ''' judges success by the log text. An exception on any photo reports its message, resets the
    ''' progress bar and leaves the method, so later photos are not processed and the summary
    ''' message is not shown. The Finally still disposes the dialog.
    ''' </summary>
    Private Sub SaveGPS()
        Dim temp_foto As String
        Dim Exif As EXIFeditor.Metadata
        Dim m As Hashtable

        Dim f As New geotagger_save
        Dim ExifInfo As PopisZmen
        Dim p As New ArrayList
        Dim v As Object
        Dim log As Metadata.Log
        Dim lObjects As New ArrayList
        Dim st As String
        Dim SaveFailed As Boolean = False
        Dim PhotoInfoData As PhotoInfo
        Dim GPSRef As String, GPSData As String
        Dim MDR As MDXMLclass.metadataRow
        Dim MySaveOptions As geotagger_save.MySaveOptions
        MySaveOptions = Nothing
        MDR = Nothing

        PhotoInfoData = Nothing
        v = Nothing
        GPSRef = ""
        GPSData = ""
        Exif = Nothing
        ' Replaced by the photo's metadata (Exif.g) for each changed photo and cleared after it.
        m = New Hashtable  'list of metadata originally in photo

        'check only if options GPS or Other Metadata are enabled
        Try
        With f
            ' Cancelling exits here, and the Finally still disposes f.
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub


            progress.Minimum = 0
            ' The maximum is the row count, but the bar only advances for changed photos (see the
            ' step at the end of the loop).
            progress.Maximum = files_dt.Rows.Count
            progress.Step = 1
            progress.Value = 0

            For Each n As GPS_files.filesRow In files_dt.Rows
                Try

                    PhotoInfoData = CType(n.photoinfo, PhotoInfo)

                    status.Text = Path.GetFileName(PhotoInfoData.Filename)
                    status.Image = My.Resources.Information16

                    ' Unchanged photos are not opened at all.
                    If PhotoInfoData.IsChanged Then
                        temp_foto = PhotoInfoData.Filename
                        Exif = New Metadata(temp_foto, MDXML.GetMetadataDatatable)
                        Exif.ReadAllMetadata()
                        m = Exif.g

                        If .Item(geotagger_save.myOptionName.Latitude).Checked Then
                            ' The reference string is chosen by GetGPSRef from the signed value.
                            ' True marks it as latitude, as in GetCoords.
                            GPSRef = GetGPSRef(PhotoInfoData.Latitude, True)
                            ExifInfo = New PopisZmen("1", "EXIF.GPSInfo.GPSLatitudeRef", T_String, Nothing, GPSRef, "")
                            p.Add(ExifInfo)

                            ' The decimal value is converted by Metadata.GetGPSObject into the
                            ' object written with type T_GPSRational.
                            v = Metadata.GetGPSObject(Convert.ToDouble(PhotoInfoData.Latitude))
                            ExifInfo = New PopisZmen("2", "EXIF.GPSInfo.GPSLatitude", T_GPSRational, Nothing, v, "")
                            p.Add(ExifInfo)
                        End If

                        If .Item(geotagger_save.myOptionName.Longitude).Checked Then
                            GPSRef = GetGPSRef(PhotoInfoData.Longitude, False)
                            ExifInfo = New PopisZmen("3", "EXIF.GPSInfo.GPSLongitudeRef", T_String, Nothing, GPSRef, Nothing)
                            p.Add(ExifInfo)

                            v = Metadata.GetGPSObject(Convert.ToDouble(PhotoInfoData.Longitude))
                            ExifInfo = New PopisZmen("4", "EXIF.GPSInfo.GPSLongitude", T_GPSRational, Nothing, v, Nothing)
                            p.Add(ExifInfo)
                        End If

                        If .Item(geotagger_save.myOptionName.Altitude).Checked Then
                            ' In EXIF, GPSAltitudeRef 0 means above sea level and 1 means below.
                            ' Only strictly positive altitudes get 0, so an altitude of exactly 0
                            ' is written with ref 1. For -120.5 the ref is 1, and the altitude
                            ' below is stored as the rational for 120.5.
                            If PhotoInfoData.Altitude > 0 Then
                                v = 0
                            Else
                                v = 1
                            End If
                            ExifInfo = New PopisZmen("5", "EXIF.GPSInfo.GPSAltitudeRef", T_Byte, Nothing, Convert.ToByte(v), Nothing)
                            p.Add(ExifInfo)


                            v = Metadata.GetRationalFromDouble(Math.Abs(Convert.ToDouble(PhotoInfoData.Altitude)))
                            ExifInfo = New PopisZmen("6", "EXIF.GPSInfo.GPSAltitude", T_Rational, Nothing, v, Nothing)
                            p.Add(ExifInfo)
                        End If

                        If .Item(geotagger_save.myOptionName.NearestCity).Checked Then
                            ' The target tag for each place name is the metadata definition picked
                            ' in the save dialog (SelectedID). The first matching row is used. If
                            ' no row matches, indexing (0) throws and the outer Catch ends the
                            ' save.
                            MDR = MDXML.Get_Metadata_DataByID(.Item(geotagger_save.myOptionName.NearestCity).SelectedID)(0)
                            p.Add(GetZValue(MDR, PhotoInfoData.GeonamesData.Nearest))
                        End If

                        If .Item(geotagger_save.myOptionName.Country).Checked Then
                            MDR = MDXML.Get_Metadata_DataByID(.Item(geotagger_save.myOptionName.Country).SelectedID)(0)
                            p.Add(GetZValue(MDR, PhotoInfoData.GeonamesData.Country))
                        End If

                        If .Item(geotagger_save.myOptionName.Region).Checked Then
                            MDR = MDXML.Get_Metadata_DataByID(.Item(geotagger_save.myOptionName.Region).SelectedID)(0)
                            p.Add(GetZValue(MDR, PhotoInfoData.GeonamesData.Region))
                        End If

                        ' All collected changes for this photo are written in one call, given the
                        ' photo's folder. The returned log objects are flattened to text, and an
                        ' empty text means success.
                        lObjects = Exif.ZapsatBezRekomprese(p, False, Path.GetDirectoryName(temp_foto)) 'zapsat do souboru
                        st = funkce.LogComplete(lObjects) 'convert log to string for note

                        If st = "" Then
                            n.status_img = GetPictureStatus(StatusIcon.Saved)
                            n.log = "OK"
                            ' The cleared flag is stored back into the row so the next save skips
                            ' this photo.
                            PhotoInfoData.IsChanged = False
                            n.photoinfo = PhotoInfoData
                        Else
                            SaveFailed = True
                            n.status_img = GetPictureStatus(StatusIcon.ErrorOnSave)
                            n.log = st
                        End If

                        ' p is declared outside the loop, so clearing it here keeps one photo's
                        ' changes from being written into the next.
                        p.Clear()
                        ExifInfo = Nothing
                        m.Clear()
                        progress.Value += 1
                        ' Lets the status text and progress bar repaint between photos.
                        My.Application.DoEvents()
                    End If
                Catch ex As Exception
                    ' Any exception on one photo aborts the whole run.
                    status.Image = CType(My.Resources._16_message_warn, System.Drawing.Image)
                    status.Text = ex.Message
                    progress.Value = 0
                    Exit Sub
                End Try

            Next
        End With
        Finally
            f.Dispose()
        End Try

        progress.Value = 0

        ' SaveFailed is set by a failure in any photo, not only the last one. If no photo was
        ' changed, it stays False and the success message is shown.
        If Not SaveFailed Then
            status.Image = CType(My.Resources.Information16, System.Drawing.Image)
            status.Text = MDXML.Get_MessagesByID(4)
        Else
            status.Image = CType(My.Resources._16_message_warn, System.Drawing.Image)
            status.Text = MDXML.Get_MessagesByID(125)
        End If
    End Sub

    ''' <summary>
    ''' Builds a change entry from a metadata definition row: its tag, the path "TagClass.TagName"
    ''' and its type. For the COMMENT type (in any letter case), the value first goes through
    ''' GetCommentArray. Other types pass the string as is. On an exception it returns Nothing,
    ''' which SaveGPS still adds to its list.
    ''' </summary>
    Private Function GetZValue(ByVal mdr As MDXMLclass.metadataRow, ByVal Value As String) As PopisZmen
        Dim r As PopisZmen = Nothing
        Try
            If mdr.TagType.ToUpper = "COMMENT" Then
                r = New PopisZmen(mdr.Tag, mdr.TagClass & "." & mdr.TagName, mdr.TagType, Nothing, GetCommentArray(Value), Nothing)
            Else
                r = New PopisZmen(mdr.Tag, mdr.TagClass & "." & mdr.TagName, mdr.TagType, Nothing, Value, Nothing)
            End If
        Catch ex As Exception

        End Try
        Return r
    End Function

    ''' <summary>
    ''' Lets the user pick several GPX files. Each one is handed to gpxclass with the custom
    ''' timezone settings when they are enabled, and its tracks are appended to the tree.
    ''' </summary>
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        Dim f As OpenFileDialog
        Dim s As String

        f = New OpenFileDialog
        f.Multiselect = True
        f.Filter = MDXML.Get_MessagesByID(77, "")

        If f.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        For Each s In f.FileNames
            status.Text = String.Format(MDXML.Get_MessagesByID(135, ""), Path.GetFileName(s))
            status.Image = CType(Nothing, Image)

            My.Application.DoEvents()

            With gpxclass
                'add info about custom timezone in GPX (if is set in options)
                If My.Settings.geotagger_gpx_timezone_custom Then
                    ' Inside this branch the setting is True, so this assigns True.
                    .CustomTimezone = My.Settings.geotagger_gpx_timezone_custom
                    .CustomTimeZoneOffset = GetTimezoneOffset(Date.MinValue)
                    .CustomTimezoneDSTactive = My.Settings.geotagger_gpx_timezone_dst
                End If

                .AddGPX(s)  'add GPX
            End With
            ' Only the file just added is put into the tree, so nodes from earlier loads stay.
            DisplayTracksInTree(s)
        Next

        GPXFileLoaded = True
        GPXfilenameSelected = ""

        ' The caption shows the total loaded file count from gpxclass, not just this batch.
        Expando2.Text = String.Format(MDXML.Get_MessagesByID(137, ""), gpxclass.GPXFilesLoadedCount)
        status.Text = MDXML.Get_MessagesByID(82, "")
        status.Image = My.Resources.Information16
    End Sub

    ''' <summary>
    ''' Adds tree nodes for every loaded GPX file. Nodes are added to gpstree without clearing it
    ''' first.
    ''' </summary>
    Private Sub DisplayTracksInTree()
        For Each fn As String In gpxclass.GPXdata.Keys
            DisplayTracksInTree(fn)
        Next
    End Sub

    ''' <summary>
    ''' Adds a root node for the file, tagged with its full path. Under it go one node per track,
    ''' tagged with the track object, each with four detail children: start time, length, point
    ''' count and end time. The numbers passed to TreeNode are image-list indexes. Any exception,
    ''' including a filename not present in GPXdata, is swallowed.
    ''' </summary>
    Private Sub DisplayTracksInTree(ByVal filename As String)
        Dim trp As New GPXUtilClass.GPXTrack
        Dim idx As New SortedList
        Dim n As New TreeNode
        Dim g As New TreeNode
        Dim s As New TreeNode

        Try
            ' With no GPX data loaded, nothing is added.
            If gpxclass.GPXdata.Count = 0 Then Exit Sub

            Cursor.Current = Cursors.WaitCursor

            'create tree root node
            n = New TreeNode(Path.GetFileName(filename), 0, 0)
            n.Tag = filename
            gpstree.Nodes.Add(n)

            With progress
                .Value = 0
                ' The bar counts tracks in this file and advances once per track.
                .Maximum = gpxclass.GPXdata.Item(filename).Values.count
            End With

            For Each trp In gpxclass.GPXdata.Item(filename).Values
                g = New TreeNode(trp.Name, 1, 1)
                g.Tag = trp
                n.Nodes.Add(g)

                s = New TreeNode(String.Format("{0} {1} {2}", MDXML.Get_MessagesByID(120), gpxclass.TrackStartDate(trp).ToShortDateString, gpxclass.TrackStartDate(trp).ToShortTimeString), 2, 2)
                g.Nodes.Add(s)

                ' The length is rounded to whole metres, so 1234.6 is shown as 1235 m.
                s = New TreeNode(String.Format("{0} {1} m", MDXML.Get_MessagesByID(122), Math.Round(gpxclass.GetTrackLength(trp))), 4, 4)
                g.Nodes.Add(s)

                s = New TreeNode(String.Format("{0} {1}", MDXML.Get_MessagesByID(123), trp.TrackPoints.Count), 4, 4)
                g.Nodes.Add(s)

                s = New TreeNode(String.Format("{0} {1} {2}", MDXML.Get_MessagesByID(121), gpxclass.TrackEndDate(trp).ToShortDateString, gpxclass.TrackEndDate(trp).ToShortTimeString), 3, 3)
                g.Nodes.Add(s)

                g = Nothing
                progress.Value += 1
            Next

            gpstree.Refresh()
            My.Application.DoEvents()
            progress.Value = 0
            Cursor.Current = Cursors.Default
            GPXFileLoaded = True


        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ' Reloads the photo list and rebuilds the grid from it.
        AllPhotos = GetAllPhotos()

        CreateListView()
    End Sub


    Private Sub DataGridView2_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentDoubleClick
        PreviewPhoto()
    End Sub

    ''' <summary>
    ''' Updates which commands are enabled after a click in the photo grid. The assign commands
    ''' depend only on whether a pushpin exists, so they are set before the selection check. With no
    ''' selection, the show-on-map states keep their previous values.
    ''' </summary>
    Private Sub DataGridView2_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick
        Dim SelectedPointCoord As New Coordinate
        Dim SelectedRow As DataGridViewRow = Nothing
        Dim drGPSfiles As GPS_files.filesRow = Nothing
        Dim PointCoord As New PhotoInfo

        AssignToPointToolStripMenuItem.Enabled = MarkerExists
        AssignTopushpinBtn.Enabled = MarkerExists
        Try


            ShowPictureToolStripMenuItem.Enabled = DataGridView2.SelectedRows.Count > 0
            PreviewPictureBtn.Enabled = DataGridView2.SelectedRows.Count > 0
            If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

            SelectedRow = DataGridView2.SelectedRows(0)
            ' The grid is data-bound, so the files_dt row is reached through DataRowView.Row.
            drGPSfiles = CType(CType(SelectedRow.DataBoundItem, DataRowView).Row, GPS_files.filesRow)
            PointCoord = CType(drGPSfiles.photoinfo, PhotoInfo)
            SelectedPointCoord.Latitude = PointCoord.Latitude
            SelectedPointCoord.Longitude = PointCoord.Longitude

            ' At least one coordinate must be nonzero. Latitude 0 with longitude 0 is treated as "no
            ' position", as in ToolStripMenuItem7.
            ShowOnMapToolStripMenuItem.Enabled = SelectedPointCoord.Latitude <> 0 Or SelectedPointCoord.Longitude <> 0
            ShowOnMapBtn.Enabled = SelectedPointCoord.Latitude <> 0 Or SelectedPointCoord.Longitude <> 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewPictureBtn.Click
        PreviewPhoto()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowOnMapBtn.Click
        ShowOnMap()
    End Sub

    ''' <summary>
    ''' Makes the first selected photo the current one, which is also the photo GetPhotoInfoBaloon
    ''' describes, and redraws the map centred on its coordinates.
    ''' </summary>
    Private Sub ShowOnMap()
        Dim c As New Coordinate
        Dim dri As DataGridViewRow = Nothing
        Dim drv As GPS_files.filesRow = Nothing

        Try
            If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

            dri = DataGridView2.SelectedRows(0)
            drv = CType(CType(dri.DataBoundItem, DataRowView).Row, GPS_files.filesRow)
            VybranaFotka = CType(drv.photoinfo, PhotoInfo)
            c.Latitude = VybranaFotka.Latitude
            c.Longitude = VybranaFotka.Longitude
            CreateAndLoadHTML(c, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        RefreshFilesData()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        RefreshFilesData()
    End Sub

    ''' <summary>
    ''' Refreshing only rebuilds the list view from data already held.
    ''' </summary>
    Private Sub RefreshFilesData()
        CreateListView()
    End Sub

    ''' <summary>
    ''' One handler serves both the menu item and the toolbar button.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignToPointToolStripMenuItem.Click, AssignTopushpinBtn.Click
        AssignToSelected()
    End Sub

    ''' <summary>
    ''' Only the first selected row gets the position, even when several are selected.
    ''' </summary>
    Private Sub AssignToSelected()
        If DataGridView2.SelectedRows.Count = 0 Then Exit Sub
        Dim dri As DataGridViewRow = Nothing
        Dim drv As GPS_files.filesRow = Nothing

        Try
            dri = DataGridView2.SelectedRows(0)
            drv = CType(CType(dri.DataBoundItem, DataRowView).Row, GPS_files.filesRow)
            SetGPS2Item(drv)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Shows hover popups near the cursor, offset by 5 pixels in each direction. Column 3 shows a
    ''' thumbnail of the row's photo and column 4 shows the legend, and any other column hides both.
    ''' A header cell has row index -1, and the exception that follows is swallowed.
    ''' </summary>
    Private Sub DataGridView2_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter
        Dim pnt As Point = New Point
        Dim drv As DataRowView = Nothing
        Dim drGF As GPS_files.filesRow = Nothing

        Try
            pnt = Me.PointToClient(MousePosition)
            pnt.Offset(5, 5)
            Select Case e.ColumnIndex
                Case 3  'preview
                    Controls("SmallPreview").BringToFront()

                    drv = DataGridView2.Rows(e.RowIndex).DataBoundItem
                    drGF = CType(drv.Row, GPS_files.filesRow)

                    With SmallPreviewCtrl
                        If My.Settings.geotagger_quick_preview Then
                            ' In quick mode the thumbnail comes from the bytes stored in the row.
                            ' The stream is left open, which Image.FromStream needs for as long as
                            ' the image is used.
                            PreviewImg = Image.FromStream(New MemoryStream(drGF.obrazek))
                        Else
                            ' Otherwise the thumbnail is read from the file in the last used
                            ' folder, with the arguments 300 and 200 passed to GetThumnailImage.
                            PreviewImg = EXIFeditor.Metadata.GetThumnailImage(IO.Path.Combine(My.Settings.geotagger_last_folder, drGF.filename), True, 300, 200)
                        End If
                        .obrazek.Image = PreviewImg
                        .Visible = True
                        .Location = pnt
                    End With
                Case 4  'legend
                    Controls("LegendControl").BringToFront()
                    With LegendCtrl
                        .Visible = True
                        .Location = pnt
                    End With
                Case Else
                    LegendCtrl.Visible = False
                    SmallPreviewCtrl.Visible = False
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView2_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseLeave
        LegendCtrl.Visible = False
        SmallPreviewCtrl.Visible = False

        ' PreviewImg is disposed here and set to Nothing, so the next hover starts with a fresh
        ' image and it is not disposed twice.
        If Not PreviewImg Is Nothing Then
            PreviewImg.Dispose()
            PreviewImg = Nothing
        End If
    End Sub

    Private Sub ToolStripButton5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Expands every file and track node in the GPX tree.
        gpstree.ExpandAll()
    End Sub

    Private Sub ToolStripButton6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ' Collapses the GPX tree to its file nodes.
        gpstree.CollapseAll()
    End Sub

End Class
