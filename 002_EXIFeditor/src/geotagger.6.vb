' Manages the geotagger form's lifetime and its photo list. On load it restores the window size
' and the last map centre from settings, creates the files_dt table and a temp file, then builds
' the map page. On closing it saves favourites, deletes the temp file and stores the centre back.
' CreateListView reads EXIF date and GPS for every path in AllPhotos, optionally asks GeoNames for
' the nearest place, and adds one typed row per photo to files_dt, which DataGridView2 shows.
' SetGPS2Item later writes the form's current lat/lng/alt into a chosen row and its PhotoInfo.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Globalization
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.IO
Imports BenjaminSchroeter.GeoNames
Imports EXIFeditor.EXIFeditor

#End Region


Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

#Region "Default map center"

#End Region

#Region "Events"

    ''' <summary>
    ''' SaveFav runs outside the Try, so favourites are saved even if the steps below fail. Inside
    ''' the Try, an exception silently ends the sequence at that step.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ci_save As CultureInfo = Nothing
        SaveFav()

        Try
            File.Delete(tmp_file)
            ci_save = Thread.CurrentThread.CurrentCulture
            ' The centre is written under the culture in ci, which GetCoordsFromString also uses
            ' to parse it, so the decimal separator matches in both directions.
            Thread.CurrentThread.CurrentCulture = ci

            ' Stored as "lat;lng". For example, latitude 50.08 and longitude 14.42 give
            ' "50.08;14.42" when ci uses a dot as its decimal separator.
            My.Settings.geotagger_last_center = CenterCoord.Latitude & ";" & CenterCoord.Longitude
            My.Settings.geotagger_size = Me.Size
            My.Settings.Save()
            Thread.CurrentThread.CurrentCulture = ci_save
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' tmp_file is created here and deleted in Form1_FormClosing. LoadFav and the centre parse run
    ''' before CreateAndLoadHTML receives CenterCoord.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Size = My.Settings.geotagger_size
        MapWindowSplitterDistance = SplitContainer1.SplitterDistance

        CoordModecb.SelectedIndex = CInt(CoordMode)
        gpxclass = New GPXUtilClass
        files_dt = New GPS_files.filesDataTable
        ' NulovyBod gets both coordinates reset to Nothing, which is their type's default value.
        NulovyBod.Latitude = Nothing
        NulovyBod.Longitude = Nothing
        LoadFav()
        ' The argument is not read inside GetCoordsFromString, which parses geotagger_last_center
        ' itself. That is the same value passed here.
        CenterCoord = Me.GetCoordsFromString(My.Settings.geotagger_last_center)
        tmp_file = System.IO.Path.GetTempFileName
        ShowInitialHelp = My.Settings.geotagger_display_help
        CreateAndLoadHTML(CenterCoord, False)

        With Timer1
            .Enabled = True
            .Start()
        End With
        ' These two controls are created and added only after the map page has been built and the
        ' timer started.
        SmallPreviewCtrl = New SmallPreview
        LegendCtrl = New LegendControl

        Me.Controls.Add(LegendCtrl)
        Me.Controls.Add(SmallPreviewCtrl)
        Me.ZobrazPredvolby()
    End Sub
#End Region

#Region "Utility functions"

    ''' <summary>
    ''' Parses the stored "lat;lng" under culture ci and returns the default coordinates when the
    ''' setting is empty. Exceptions are swallowed, so a bad value returns whatever was filled in
    ''' before the failure. The thread culture is restored after the Try, so that also happens when
    ''' parsing fails.
    ''' </summary>
    Private Function GetCoordsFromString(ByVal S As String) As funkce.Coordinate
        Dim res As New funkce.Coordinate
        Dim last_center As String = My.Settings.geotagger_last_center
        Dim ci_save As CultureInfo = Nothing
        Try
            ci_save = Thread.CurrentThread.CurrentCulture
            Thread.CurrentThread.CurrentCulture = Me.ci
            If last_center = "" Then
                res.Latitude = DefaultLatitude
                res.Longitude = DefaultLongitude
            Else
                ' A value without ";" sets the latitude, then fails on the next line. For example,
                ' "50.08" yields latitude 50.08 with the longitude left at its default.
                res.Latitude = CDec(last_center.Split(";"c)(0))
                res.Longitude = CDec(last_center.Split(";"c)(1))
            End If
        Catch ex As Exception

        End Try
        Thread.CurrentThread.CurrentCulture = ci_save
        Return res
    End Function

    ''' <summary>
    ''' Copies the form's current lat, lng and alt into both the grid row and the row's PhotoInfo.
    ''' The row gets text from GetCoords, where True selects latitude formatting. IsChanged is set
    ''' True and the status icon becomes the pushpin.
    ''' </summary>
    Private Sub SetGPS2Item(ByVal dr As GPS_files.filesRow)
        Dim dzb As PhotoInfo = Nothing
        Dim nearby As Geoname = Nothing
        Try
            With dr
                .latitude = Me.GetCoords(Me.lat, True)
                .longitude = Me.GetCoords(Me.lng, False)
                .altitude = Me.alt.ToString

                ' The lookup happens only with GeoNames enabled and both coordinates nonzero, so a
                ' point exactly on the equator or the prime meridian gets no lookup. If the web
                ' call fails, nearby stays Nothing and the geonames fields are left as they were.
                If My.Settings.geotagger_geonames_on And Me.lat <> 0 And Me.lng <> 0 Then
                    Try
                        nearby = GeoNamesOrgWebservice.FindNearby(Me.lat, Me.lng, GeoNamesDataStyle.Full)
                        .geonames_ID = nearby.Id
                        .geonames_country = nearby.CountryName
                        .geonames_AdminName1 = nearby.AdminName1
                        .geonames_nearest_city = nearby.Name
                        .geonames_distance = nearby.Distance
                    Catch ex As Exception

                    End Try
                End If
                ' The pushpin icon is set whether or not the GeoNames lookup succeeded.
                .status_img = GetPictureStatus(StatusIcon.Pushpin)
            End With
            dzb = CType(dr.photoinfo, PhotoInfo)
            dzb.Latitude = Me.lat
            dzb.Longitude = Me.lng
            dzb.Altitude = Me.alt

            ' GeonamesData is updated only when a lookup returned a result.
            If Not nearby Is Nothing Then
                dzb.GeonamesData.Country = nearby.CountryName
                dzb.GeonamesData.Distance = nearby.Distance
                dzb.GeonamesData.ID = nearby.Id
                dzb.GeonamesData.Nearest = nearby.Name
                dzb.GeonamesData.Region = nearby.AdminName1
            End If
            dzb.IsChanged = True
            dr.photoinfo = dzb
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens a modal LargePreview for the first selected row. The row holds only a file name, so
    ''' the full path is rebuilt from geotagger_last_folder. That folder must still be the one the
    ''' list was loaded from.
    ''' </summary>
    Private Sub PreviewPhoto()
        Dim current_row_index As Integer = 0
        Dim dzb As PhotoInfo = Nothing
        Dim dr As GPS_files.filesRow = Nothing
        Dim rv As DataRowView = Nothing
        Dim v As String = ""
        Dim selected_file As String = ""

        Try
            If Me.DataGridView2.SelectedRows.Count = 0 Then Exit Sub
            current_row_index = Me.DataGridView2.SelectedRows(0).Index
            ' The grid is bound to files_dt, so each grid row wraps a DataRowView whose Row is the
            ' typed filesRow.
            rv = CType(Me.DataGridView2.Rows(current_row_index).DataBoundItem, DataRowView)
            dr = CType(rv.Row, GPS_files.filesRow)

            selected_file = System.IO.Path.Combine(My.Settings.geotagger_last_folder, dr.filename)
            ' A file that no longer exists is silently ignored.
            If Not File.Exists(selected_file) Then Exit Sub

            Dim LP As New LargePreview
            With LP
                .FileName = selected_file
                .ShowDialog(Me)
                .Dispose()

            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds files_dt from AllPhotos, one row per path, advancing the progress bar once per
    ''' file. DoEvents after each row lets the grid repaint and the UI respond while metadata and
    ''' GeoNames calls run.
    ''' </summary>
    Private Sub CreateListView()
        Dim fc As String = Nothing
        Dim datum As DateTime = Nothing
        Dim coord As funkce.Coordinate = Nothing
        Dim dr As GPS_files.filesRow = Nothing

        Dim g As Geoname = Nothing

        Dim thumb As System.Drawing.Image = Nothing
        Dim DDD As ListViewItem = Nothing
        Dim meta As Metadata = Nothing
        Dim collection As New Hashtable
        Dim ms As MemoryStream = Nothing
        Dim dzb As PhotoInfo = Nothing
        Dim d1 As DateTime = Microsoft.VisualBasic.Now()


        With Me.progress
            .Minimum = 0
            .Maximum = AllPhotos.Length
            .Value = 0
        End With

        ' Rows are cleared before binding. UpravaVzhleduTabulky needs the grid columns that
        ' binding generates, so it runs after DataSource is set.
        files_dt.Rows.Clear()
        Me.DataGridView2.DataSource = files_dt
        UpravaVzhleduTabulky()
        My.Application.DoEvents()
        d1 = Microsoft.VisualBasic.Now
        For Each fc In AllPhotos
            Cursor.Current = Cursors.WaitCursor
            Me.status.Text = funkce.MDXML.Get_MessagesByID(81, "") & " " & IO.Path.GetFileName(fc) & "..."
            Me.status.Image = My.Resources.folderhourclock16
            meta = New Metadata(fc)
            meta.ReadAllMetadata()
            collection = meta.g
            ' The thumbnail is requested with arguments False, 30, 20. When none is returned, a
            ' blank placeholder icon is used so the image column always gets bytes.
            thumb = Metadata.GetThumnailImage(fc, False, 30, 20)
            If thumb Is Nothing Then thumb = My.Resources.no_picture_16_white
            datum = meta.EXIFDateTime
            coord = Me.GetCoordsFromPhoto(Metadata.GPSinfo(collection))
            dzb = New PhotoInfo
            dzb.Filename = fc
            dzb.Datum = datum
            dzb.Altitude = coord.Altitude
            dzb.Latitude = coord.Latitude
            dzb.Longitude = coord.Longitude
            dzb.IsChanged = False
            ' The same rule as in SetGPS2Item applies: GeoNames is queried only when enabled and
            ' both coordinates are nonzero. Failures leave GeonamesData at its defaults.
            If My.Settings.geotagger_geonames_on And dzb.Latitude <> 0 And dzb.Longitude <> 0 Then
                Try
                    g = GeoNamesOrgWebservice.FindNearby(dzb.Latitude, dzb.Longitude, GeoNamesDataStyle.Full)
                    dzb.GeonamesData.ID = g.Id

                    dzb.GeonamesData.Country = g.CountryName
                    dzb.GeonamesData.Region = g.AdminName1
                    dzb.GeonamesData.Nearest = g.Name
                    dzb.GeonamesData.Distance = g.Distance
                Catch ex As Exception

                End Try
            End If
            dr = CType(files_dt.NewRow, GPS_files.filesRow)
            With dr
                .filename = IO.Path.GetFileName(fc)
                .datum = dzb.Datum
                ms = New MemoryStream
                ' The thumbnail is stored as JPEG bytes. GetBuffer returns the stream's underlying
                ' array, which can be longer than the encoded data.
                thumb.Save(ms, Imaging.ImageFormat.Jpeg)
                .obrazek = ms.GetBuffer
                ' A zero in either coordinate counts as incomplete. For example, latitude 50.1
                ' with longitude 0 gets the incomplete icon.
                If dzb.Longitude = 0 Or dzb.Latitude = 0 Then
                    .status_img = Me.GetPictureStatus(StatusIcon.InCompleteGPSdata)
                Else
                    .status_img = Me.GetPictureStatus(StatusIcon.CompleteGPSdata)
                End If

                .altitude = CStr(dzb.Altitude)
                .latitude = Me.GetCoords(dzb.Latitude, True)
                .longitude = Me.GetCoords(dzb.Longitude, False)
                .log = ""
                ' These columns are copied whenever GeoNames is enabled, even when no lookup ran,
                ' so they then receive PhotoInfo's default values.
                If My.Settings.geotagger_geonames_on = True Then
                    .geonames_ID = dzb.GeonamesData.ID
                    .geonames_AdminName1 = dzb.GeonamesData.Region
                    .geonames_country = dzb.GeonamesData.Country
                    .geonames_nearest_city = dzb.GeonamesData.Nearest
                    .geonames_distance = dzb.GeonamesData.Distance
                End If
                .photoinfo = dzb

            End With
            files_dt.Rows.Add(dr)

            ' Per-file references are cleared before the next iteration.
            dr = Nothing
            DDD = Nothing
            datum = Nothing
            coord = Nothing
            dzb = Nothing
            Me.progress.Value += 1
            meta = Nothing
            thumb = Nothing
            Me.DataGridView2.Refresh()

            My.Application.DoEvents()

        Next

        Me.status.Text = funkce.MDXML.Get_MessagesByID(82, "")
        Me.status.Image = My.Resources.Information16
        Me.progress.Value = 0

        ' Message 136 is used as a format string with the final row count as {0}.
        Me.Expando1.Text = String.Format(funkce.MDXML.Get_MessagesByID(136, ""), files_dt.Rows.Count)

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Column names must match the typed filesDataTable. A missing name throws, so the remaining
    ''' settings are skipped and the error text is shown in the status bar.
    ''' </summary>
    Private Sub UpravaVzhleduTabulky()
        Try
            With Me.DataGridView2

                .Columns.Item("ID").Visible = False
                .Columns.Item("photoinfo").Visible = False
                .Columns.Item("geonames_ID").Visible = False
                .Columns.Item("geonames_country").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_nearest_city").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_AdminName1").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_distance").Visible = My.Settings.geotagger_geonames_on

                ' The display order is status icon, thumbnail, file name, date, latitude,
                ' longitude, altitude and log. The GeoNames columns follow in their bound order.
                .Columns.Item("status_img").DisplayIndex = 0
                .Columns.Item("obrazek").DisplayIndex = 1
                .Columns.Item("Filename").DisplayIndex = 2
                .Columns.Item("datum").DisplayIndex = 3
                .Columns.Item("latitude").DisplayIndex = 4
                .Columns.Item("longitude").DisplayIndex = 5
                .Columns.Item("altitude").DisplayIndex = 6
                .Columns.Item("log").DisplayIndex = 7
                .Columns.Item("geonames_country").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_AdminName1").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_nearest_city").Visible = My.Settings.geotagger_geonames_on
                .Columns.Item("geonames_distance").Visible = My.Settings.geotagger_geonames_on

                .Columns.Item("status_img").Width = 40
                .Columns.Item("status_img").HeaderText = ""
                .Columns.Item("obrazek").Width = 60
                .Columns.Item("obrazek").HeaderText = ""
                .Columns.Item("obrazek").ToolTipText = funkce.MDXML.Get_MessagesByID(118, "")
                ' The byte-array column obrazek is bound as an image column, so the cast holds.
                ' Zoom scales the 30x20 thumbnails to fit the cell.
                CType(.Columns.Item("obrazek"), DataGridViewImageColumn).ImageLayout = DataGridViewImageCellLayout.Zoom
                .Columns.Item("Filename").HeaderText = funkce.MDXML.Get_MessagesByID(105, "")
                .Columns.Item("datum").HeaderText = funkce.MDXML.Get_MessagesByID(106, "")
                .Columns.Item("latitude").HeaderText = funkce.MDXML.Get_MessagesByID(126, "")
                .Columns.Item("longitude").HeaderText = funkce.MDXML.Get_MessagesByID(127, "")
                .Columns.Item("altitude").HeaderText = funkce.MDXML.Get_MessagesByID(128, "")
                .Columns.Item("log").HeaderText = funkce.MDXML.Get_MessagesByID(129, "")

                .Columns.Item("geonames_country").HeaderText = funkce.MDXML.Get_MessagesByID(130, "")
                .Columns.Item("geonames_AdminName1").HeaderText = funkce.MDXML.Get_MessagesByID(131, "")
                .Columns.Item("geonames_nearest_city").HeaderText = funkce.MDXML.Get_MessagesByID(132, "")
                .Columns.Item("geonames_distance").HeaderText = funkce.MDXML.Get_MessagesByID(133, "")


            End With
        Catch Ex As Exception
            Me.status.Text = Ex.Message
            Me.status.Image = My.Resources._16_message_warn
        End Try
    End Sub

    ''' <summary>
    ''' Returns PNG bytes of the icon for a StatusIcon, for storage in the status_img byte column.
    ''' An unlisted value gets the blank bila16 icon.
    ''' </summary>
    Private Function GetPictureStatus(ByVal Status As StatusIcon) As Byte()
        Dim ms As MemoryStream = Nothing

        Try
            ms = New MemoryStream
            Select Case Status
                Case StatusIcon.CompleteGPSdata
                    My.Resources._16_square_green_check.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
                Case StatusIcon.InCompleteGPSdata
                    My.Resources._16_square_blue_remove.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
                Case StatusIcon.Saved
                    My.Resources.save_16_h.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
                Case StatusIcon.ErrorOnSave
                    My.Resources._16_message_warn.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
                Case StatusIcon.FoundInGPX
                    My.Resources.kmines.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
                Case StatusIcon.Pushpin
                    My.Resources.red_pushpin16.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select

                Case Else
                    My.Resources.bila16.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    Exit Select
            End Select
        Catch ex As Exception

        End Try

        ' The whole underlying buffer is returned. If Save failed, this is whatever was written
        ' before the failure.
        Return ms.GetBuffer

    End Function

    ''' <summary>
    ''' Converts EXIF GPS values to signed decimal coordinates. An "S" reference negates latitude
    ''' and a "W" reference negates longitude, so longitude 14.42 with "W" becomes -14.42. A missing
    ''' GPS block returns c, which is Nothing.
    ''' </summary>
    Private Function GetCoordsFromPhoto(ByVal GPSinfo As Metadata.GPS) As funkce.Coordinate
        Dim c As funkce.Coordinate = Nothing
        Dim res As New funkce.Coordinate
        Try
            If IsNothing(GPSinfo) Then Return c
            res.Latitude = GPSinfo.GPSLatitude
            res.Longitude = GPSinfo.GPSLongitude
            res.Altitude = GPSinfo.GPSAltitude
            If GPSinfo.GPSLatitudeRef = "S" Then res.Latitude *= -1
            If GPSinfo.GPSLongitudeRef = "W" Then res.Longitude *= -1

        Catch ex As Exception

        End Try

        Return res
    End Function

#End Region
    
#Region "Browse"

    ''' <summary>
    ''' Shows a folder picker that opens at the last used folder if it still exists, otherwise at My
    ''' Pictures. Cancel returns Nothing. The chosen folder is saved before listing; PreviewPhoto
    ''' later combines row file names with it.
    ''' </summary>
    Private Function GetAllPhotos() As String()
        Dim res() As String = Nothing

        Dim folderBrowserDialog1 As New FolderBrowserDialog
        Dim LastPath As String = ""
        Try
            LastPath = My.Settings.geotagger_last_folder
            If IO.Directory.Exists(LastPath) Then
                folderBrowserDialog1.SelectedPath = LastPath
            Else
                folderBrowserDialog1.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            End If

            If folderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Return res
            My.Settings.geotagger_last_folder = folderBrowserDialog1.SelectedPath
            My.Settings.Save()
            ' "*.jp*g" matches .jpg and .jpeg, plus any extension starting with "jp" and ending
            ' with "g". Subfolders are not searched.
            res = IO.Directory.GetFiles(folderBrowserDialog1.SelectedPath, "*.jp*g", SearchOption.TopDirectoryOnly)
        Catch ex As Exception

        End Try

        Return res
    End Function

#End Region
    
End Class
