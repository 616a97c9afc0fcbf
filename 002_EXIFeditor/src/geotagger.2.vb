' Geotagging form logic that loads the JPEG files of a chosen folder into the files_dt table,
' shows them in DataGridView2 and attaches coordinates and optional GeoNames place data to each
' row. CreateListView reads the EXIF data of every file in AllPhotos and builds one row per photo.
' Each row holds a PhotoInfo in its photoinfo column, which SetGPS2Item later updates from the
' current lat, lng and alt values. The map centre is saved on close and restored on load as a
' "latitude;longitude" string. Both the save and the restore switch the thread culture to ci, so
' the number format written matches the one parsed.
Imports System.IO

Imports System.Runtime.InteropServices
Imports System.Globalization
Imports BenjaminSchroeter.GeoNames

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fallback map centre, used by GetCoordsFromString when no centre has been saved yet.
    ''' </summary>
    Private Const DefaultLatitude As Decimal = 50.136645D
    Private Const DefaultLongitude As Decimal = 12.802248D


    ''' <summary>
    ''' Saves favourites, deletes the temp file and stores the map centre and window size. All of
    ''' these steps share one Try, so an exception such as a failed temp file delete skips the
    ''' settings save.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim tmpCi As System.Globalization.CultureInfo
        SaveFav()

        Try

            'Smazu tmp file
            IO.File.Delete(tmp_file)

            'ulozim si nastaveni mapy -> bod v centru
            tmpCi = System.Threading.Thread.CurrentThread.CurrentCulture
            ' CenterCoord is turned into text under ci, the same culture GetCoordsFromString
            ' parses with, so the decimal separator matches when the value is read back.
            System.Threading.Thread.CurrentThread.CurrentCulture = ci

            My.Settings.geotagger_last_center = CenterCoord.Latitude & ";" & CenterCoord.Longitude
            'ulozim velikost formulare...
            My.Settings.geotagger_size = Me.Size

            My.Settings.Save()
            System.Threading.Thread.CurrentThread.CurrentCulture = tmpCi

        Catch ex As Exception


        End Try

    End Sub

    ''' <summary>
    ''' Startup sequence. files_dt is created here and must exist before CreateListView binds it to
    ''' DataGridView2. CenterCoord is restored before CreateAndLoadHTML receives it. The two panel
    ''' controls are created before ZobrazPredvolby runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Size = My.Settings.geotagger_size

        MapWindowSplitterDistance = SplitContainer1.SplitterDistance

        CoordModecb.SelectedIndex = CoordMode

        gpxclass = New EXIFeditor.GPXUtilClass

        'Nacteni seznamu docasnych souboru z GPX
        files_dt = New GPS_files.filesDataTable

        'Naplneni nulovymi body
        NulovyBod.Latitude = 0
        NulovyBod.Longitude = 0

        'Nacteni seznamu obliebenych mist -> GPX
        LoadFav()

        'Nacteni posledniho bodu - pokud není prázdný
        CenterCoord = GetCoordsFromString(My.Settings.geotagger_last_center)
        tmp_file = Path.GetTempFileName

        'Detekce spravneho zobrazeni
        ShowInitialHelp = My.Settings.geotagger_display_help
        CreateAndLoadHTML(CenterCoord, False)

        'Spusteni casovace
        With Timer1

            .Enabled = True
            .Start()

        End With

        'Vytvoreni folejtu s nahledy
        SmallPreviewCtrl = New SmallPreview
        LegendCtrl = New LegendControl
        Me.Controls.Add(LegendCtrl)
        Me.Controls.Add(SmallPreviewCtrl)
        'Zobrazeni prvku bocniho panelu
        ZobrazPredvolby()


    End Sub

    ''' <summary>
    ''' Builds the start coordinate from the saved setting geotagger_last_center, not from its
    ''' argument. An empty setting gives the default constants. Otherwise the part before ";"
    ''' becomes the latitude and the part after it becomes the longitude, parsed under ci. For
    ''' example, "50.1;12.8" gives 50.1 and 12.8. A malformed value ends in the empty Catch and
    ''' leaves whichever fields were already set.
    ''' </summary>
    Private Function GetCoordsFromString(ByVal S As String) As funkce.Coordinate

        Dim Coord As New funkce.Coordinate
        Dim LastCoordString As String = My.Settings.geotagger_last_center
        Dim tmpCI As Globalization.CultureInfo = Nothing

        Try

            tmpCI = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci

            If LastCoordString = "" Then

                Coord.Latitude = DefaultLatitude
                Coord.Longitude = DefaultLongitude

            Else

                Coord.Latitude = LastCoordString.Split(";")(0)
                Coord.Longitude = LastCoordString.Split(";")(1)

            End If


        Catch ex As Exception


        End Try

        ' The culture is restored outside the Try, so the swap is undone even when parsing fails.
        Threading.Thread.CurrentThread.CurrentCulture = tmpCI
        Return Coord

    End Function

    ''' <summary>
    ''' Writes the current lat, lng and alt into a grid row. The row shows the coordinates formatted
    ''' by GetCoords, and its stored PhotoInfo gets the raw values.
    ''' </summary>
    Private Sub SetGPS2Item(ByVal dr As GPS_files.filesRow)

        Dim NearestPlace As Geoname = Nothing
        Dim Info As PhotoInfo

        Try

            With dr

                'Zatím to bude bez výškové kóty
                .latitude = GetCoords(lat, True)
                .longitude = GetCoords(lng, False)
                .altitude = alt.ToString

                'GEONAMES vyhled nejblizsi stanici

                If My.Settings.geotagger_geonames_on And lat <> 0 And lng <> 0 Then

                    Try

                        NearestPlace = GeoNamesOrgWebservice.FindNearby(lat, lng, GeoNamesDataStyle.Full)
                        .geonames_ID = NearestPlace.Id
                        .geonames_country = NearestPlace.CountryName
                        .geonames_AdminName1 = NearestPlace.AdminName1
                        .geonames_nearest_city = NearestPlace.Name
                        .geonames_distance = NearestPlace.Distance

                    Catch ex As Exception

                    End Try

                End If

                ' The pushpin icon marks the row as set by hand, as opposed to the check or remove
                ' icons that CreateListView assigns from EXIF data.
                .status_img = GetPictureStatus(StatusIcon.Pushpin)

            End With

            'zapiši do photoinfo
            Info = dr.photoinfo
            Info.Latitude = lat
            Info.Longitude = lng
            Info.Altitude = alt

            ' Place data is copied only when FindNearby returned a result. NearestPlace stays
            ' Nothing when the lookup is disabled or throws before assignment.
            If Not NearestPlace Is Nothing Then
                Info.GeonamesData.Country = NearestPlace.CountryName
                Info.GeonamesData.Distance = NearestPlace.Distance
                Info.GeonamesData.ID = NearestPlace.Id
                Info.GeonamesData.Nearest = NearestPlace.Name
                Info.GeonamesData.Region = NearestPlace.AdminName1
            End If

            ' IsChanged marks the photo as edited. Info is assigned back to dr.photoinfo so the
            ' row holds the updated object.
            Info.IsChanged = True
            dr.photoinfo = Info

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the selected photo in a modal LargePreview. The full path combines
    ''' geotagger_last_folder with the row's file name, so it relies on the folder stored by
    ''' GetAllPhotos. With no selection or a missing file, the method exits without showing
    ''' anything.
    ''' </summary>
    Private Sub PreviewPhoto()

        Dim Row As GPS_files.filesRow
        Dim rowView As DataRowView = Nothing
        Dim Preview As LargePreview
        Dim FileName As String = ""
        Dim RowIndex As Integer = 0

        Try

            'Najdu vybranou polozku - pokud není vybrána, nelze nic provest
            If DataGridView2.SelectedRows.Count = 0 Then Exit Sub

            RowIndex = DataGridView2.SelectedRows(0).Index
            rowView = DataGridView2.Rows(RowIndex).DataBoundItem

            'radek
            Row = DirectCast(rowView.Row, GPS_files.filesRow)
            FileName = IO.Path.Combine(My.Settings.geotagger_last_folder, Row.filename)

            If Not IO.File.Exists(FileName) Then Exit Sub


            Preview = New LargePreview
            With Preview

                'Nataveni properties
                .FileName = FileName
                ' ShowDialog blocks until the preview closes, so Dispose runs only after the user
                ' is done with it.
                .ShowDialog(Me)
                .Dispose()

            End With


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds files_dt from AllPhotos, one row per file, and advances the progress bar one step
    ''' per photo.
    ''' </summary>
    Private Sub CreateListView()

        Dim Coords As funkce.Coordinate
        Dim datum As DateTime
        Dim row As GPS_files.filesRow
        Dim NearestPlace As Geoname
        Dim ThumbnailImage As System.Drawing.Image

        Dim Item As ListViewItem

        Dim MD As EXIFeditor.Metadata
        Dim MDtable As New Hashtable

        Dim ImageStream As MemoryStream

        Dim Foto As PhotoInfo
        Dim Start As DateTime
        Dim FileName As String
        Const ThumbWidht As Integer = 30
        Const ThumbHeight As Integer = 20

        Start = Now

        With progress

            .Minimum = 0
            .Maximum = AllPhotos.Length
            .Value = 0

        End With

        files_dt.Rows.Clear()
        ' Binding happens before UpravaVzhleduTabulky because that method addresses the grid
        ' columns generated from files_dt by name.
        DataGridView2.DataSource = files_dt
        'Úprava vzhledu
        UpravaVzhleduTabulky()
        My.Application.DoEvents()
        Start = Now()

        For Each FileName In AllPhotos

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Vytvorim novy soubor do tabulky
            status.Text = MDXML.Get_MessagesByID(81, "") & " " & Path.GetFileName(FileName) & "..."
            status.Image = My.Resources.folderhourclock16

            'Nactu si EXIF udaje
            MD = New EXIFeditor.Metadata(FileName)
            MD.ReadAllMetadata()
            MDtable = MD.y

            ' Thumbnails are requested at 30 by 20. When none can be made, a placeholder image is
            ' stored instead.
            ThumbnailImage = EXIFeditor.Metadata.GetThumnailImage(FileName, False, ThumbWidht, ThumbHeight)

            If ThumbnailImage Is Nothing Then ThumbnailImage = My.Resources.no_picture_16_white


            datum = MD.EXIFDateTime
            Coords = GetCoordsFromPhoto(EXIFeditor.Metadata.GPSinfo(MDtable))

            'Nastavení atributů
            Foto = New PhotoInfo
            Foto.Filename = FileName
            Foto.Datum = datum
            Foto.Altitude = Coords.Altitude
            Foto.Latitude = Coords.Latitude
            Foto.Longitude = Coords.Longitude
            Foto.IsChanged = False

            'GEONAMES vyhled nejblizsi stanici
            If My.Settings.geotagger_geonames_on And Foto.Latitude <> 0 And Foto.Longitude <> 0 Then

                Try

                    NearestPlace = GeoNamesOrgWebservice.FindNearby(Foto.Latitude, Foto.Longitude, GeoNamesDataStyle.Full)
                    Foto.GeonamesData.ID = NearestPlace.Id
                    Foto.GeonamesData.Country = NearestPlace.CountryName
                    Foto.GeonamesData.Region = NearestPlace.AdminName1
                    Foto.GeonamesData.Nearest = NearestPlace.Name
                    Foto.GeonamesData.Distance = NearestPlace.Distance

                Catch ex As Exception

                End Try

            End If

            row = files_dt.NewRow

            With row

                .filename = Path.GetFileName(FileName)
                .datum = Foto.Datum
                ImageStream = New MemoryStream
                ' The thumbnail is stored in the grid as JPEG bytes taken from the memory stream.
                ThumbnailImage.Save(ImageStream, Imaging.ImageFormat.Jpeg)
                .obrazek = ImageStream.GetBuffer

                'Podle dostupnosti WGS zadám ikonu
                If Foto.Longitude = 0 Or Foto.Latitude = 0 Then
                    .status_img = GetPictureStatus(StatusIcon.InCompleteGPSdata)
                Else
                    .status_img = GetPictureStatus(StatusIcon.CompleteGPSdata)
                End If

                .altitude = Foto.Altitude
                .latitude = GetCoords(Foto.Latitude, True)
                .longitude = GetCoords(Foto.Longitude, False)
                .log = ""

                If My.Settings.geotagger_geonames_on Then

                    .geonames_ID = Foto.GeonamesData.ID
                    .geonames_AdminName1 = Foto.GeonamesData.Region
                    .geonames_country = Foto.GeonamesData.Country
                    .geonames_nearest_city = Foto.GeonamesData.Nearest
                    .geonames_distance = Foto.GeonamesData.Distance

                End If

                .photoinfo = Foto

            End With

            files_dt.Rows.Add(row)

            row = Nothing
            Item = Nothing
            datum = Nothing
            Coords = Nothing
            Foto = Nothing

            progress.Value += 1

            'nechame vystup dostihnout
            MD = Nothing
            ThumbnailImage = Nothing

            DataGridView2.Refresh()
            ' DoEvents after each file lets the grid, status text and progress bar repaint while
            ' the loop is still running.
            My.Application.DoEvents()

        Next

        status.Text = MDXML.Get_MessagesByID(82, "")
        status.Image = My.Resources.Information16

        progress.Value = 0
        ' The expander caption is a localized format string that receives the final row count.
        Expando1.Text = String.Format(MDXML.Get_MessagesByID(136, ""), files_dt.Rows.Count)

        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Hides internal columns, sets the column order and localizes the headers. The four GeoNames
    ''' columns follow the geotagger_geonames_on setting. Any error, such as a missing column name,
    ''' is shown in the status bar instead of being raised.
    ''' </summary>
    Private Sub UpravaVzhleduTabulky()

        Try

            With DataGridView2

                'Nejdrive sloupce, ktere nechci
                .Columns("ID").Visible = False
                .Columns("photoinfo").Visible = False
                .Columns("geonames_ID").Visible = False

                'Pokud geonames jsou vypnuty, sloupce nebudou viditelne
                .Columns("geonames_country").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_nearest_city").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_AdminName1").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_distance").Visible = My.Settings.geotagger_geonames_on

                'Nastaveni poradi sloupcu
                .Columns("status_img").DisplayIndex = 0
                .Columns("obrazek").DisplayIndex = 1
                .Columns("Filename").DisplayIndex = 2
                .Columns("datum").DisplayIndex = 3
                .Columns("latitude").DisplayIndex = 4
                .Columns("longitude").DisplayIndex = 5
                .Columns("altitude").DisplayIndex = 6
                .Columns("log").DisplayIndex = 7
                .Columns("geonames_country").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_AdminName1").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_nearest_city").Visible = My.Settings.geotagger_geonames_on
                .Columns("geonames_distance").Visible = My.Settings.geotagger_geonames_on

                'Vlastnosti sloupcu
                .Columns("status_img").Width = 40
                .Columns("status_img").HeaderText = ""

                .Columns("obrazek").Width = 60
                .Columns("obrazek").HeaderText = ""
                .Columns("obrazek").ToolTipText = MDXML.Get_MessagesByID(118, "")
                ' Zoom scales the stored 30 by 20 thumbnail into the 60 pixel wide column without
                ' distortion.
                CType(.Columns("obrazek"), DataGridViewImageColumn).ImageLayout = DataGridViewImageCellLayout.Zoom

                .Columns("Filename").HeaderText = MDXML.Get_MessagesByID(105, "")
                .Columns("datum").HeaderText = MDXML.Get_MessagesByID(106, "")
                .Columns("latitude").HeaderText = MDXML.Get_MessagesByID(126, "")
                .Columns("longitude").HeaderText = MDXML.Get_MessagesByID(127, "")
                .Columns("altitude").HeaderText = MDXML.Get_MessagesByID(128, "")
                .Columns("log").HeaderText = MDXML.Get_MessagesByID(129, "")
                .Columns("geonames_country").HeaderText = MDXML.Get_MessagesByID(130, "")
                .Columns("geonames_AdminName1").HeaderText = MDXML.Get_MessagesByID(131, "")
                .Columns("geonames_nearest_city").HeaderText = MDXML.Get_MessagesByID(132, "")
                .Columns("geonames_distance").HeaderText = MDXML.Get_MessagesByID(133, "")

            End With

        Catch ex As Exception

            status.Text = ex.Message
            status.Image = My.Resources._16_message_warn

        End Try

    End Sub

    ''' <summary>
    ''' Maps each StatusIcon value to a 16 pixel resource icon and returns it as PNG bytes for the
    ''' status_img column. Values without a case get the blank icon.
    ''' </summary>
    Private Function GetPictureStatus(ByVal Status As StatusIcon) As Byte()

        'Vraci obrázek podle statusu
        Dim MS As MemoryStream = Nothing

        Try

            MS = New MemoryStream

            Select Case Status
                Case StatusIcon.CompleteGPSdata
                    My.Resources._16_square_green_check.Save(MS, Imaging.ImageFormat.Png)
                Case StatusIcon.InCompleteGPSdata
                    My.Resources._16_square_blue_remove.Save(MS, Imaging.ImageFormat.Png)
                Case StatusIcon.Saved
                    My.Resources.save_16_h.Save(MS, Imaging.ImageFormat.Png)
                Case StatusIcon.ErrorOnSave
                    My.Resources._16_message_warn.Save(MS, Imaging.ImageFormat.Png)
                Case StatusIcon.FoundInGPX
                    My.Resources.kmines.Save(MS, Imaging.ImageFormat.Png)
                Case StatusIcon.Pushpin
                    My.Resources.red_pushpin16.Save(MS, Imaging.ImageFormat.Png)
                Case Else
                    My.Resources.bila16.Save(MS, Imaging.ImageFormat.Png)
            End Select

        Catch ex As Exception

        End Try

        Return MS.GetBuffer()

    End Function

    ''' <summary>
    ''' Converts EXIF GPS data to signed decimal degrees. South latitudes and west longitudes are
    ''' negated, so "S" with 12.5 becomes -12.5. When GPSinfo is Nothing, Pos is returned as
    ''' initialised to Nothing.
    ''' </summary>
    Private Function GetCoordsFromPhoto(ByVal GPSinfo As EXIFeditor.Metadata.GPS) As funkce.Coordinate

        Dim Pos As funkce.Coordinate
        Pos = Nothing

        Try

            If IsNothing(GPSinfo) Then Return Pos
            Pos.Latitude = GPSinfo.GPSLatitude
            Pos.Longitude = GPSinfo.GPSLongitude
            Pos.Altitude = GPSinfo.GPSAltitude

            If GPSinfo.GPSLatitudeRef = "S" Then Pos.Latitude *= -1
            If GPSinfo.GPSLongitudeRef = "W" Then Pos.Longitude *= -1


        Catch ex As Exception


        End Try

        Return Pos

    End Function

    ''' <summary>
    ''' Lets the user pick a folder and returns its top-level "*.jp*g" files. The dialog starts in
    ''' the last used folder if it still exists, otherwise in My Pictures. Cancelling returns
    ''' Nothing, and the chosen folder is saved before the listing.
    ''' </summary>
    Private Function GetAllPhotos() As String()

        Dim Ret() As String = Nothing
        Dim FolderDialog = New FolderBrowserDialog

        Dim StartupPath As String = ""

        Try

            StartupPath = My.Settings.geotagger_last_folder

            If IO.Directory.Exists(StartupPath) Then

                FolderDialog.SelectedPath = StartupPath

            Else

                FolderDialog.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyPictures)

            End If

            'Uzivateli dam moznost a vyberu adresar s fotkama

            If FolderDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Return Ret

            My.Settings.geotagger_last_folder = FolderDialog.SelectedPath
            My.Settings.Save()

            Ret = IO.Directory.GetFiles(FolderDialog.SelectedPath, "*.jp*g", IO.SearchOption.TopDirectoryOnly)


        Catch ex As Exception

        End Try

        Return Ret


    End Function

    ''' <summary>
    ''' Extracts a number from text such as "value=48.14889558333333". The text is split on spaces,
    ''' and each token is lowercased and split on "=". The number after a "value" key is parsed
    ''' under ci. If several tokens match, the last one wins. With no match the result is 0, and a
    ''' token of just "value" with no "=" stops the loop through the Catch.
    ''' </summary>
    Private Function GetGPSvalue(ByVal OutHTML As String) As Double

        'Ze zadaneho retezce HTML hledá zadanou hodnotu - vypadá to takto: "value=48.14889558333333"

        'Promenna, ktera bude navracet zadanou hodnotu
        Dim Retval As Double = 0
        Dim PartStr() As String = Nothing
        Dim tmpCi As Globalization.CultureInfo = Nothing

        Try


            tmpCi = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = ci

            'Retezec rozlozim po mezerach - a hledam vsechny stringy, ktere v prvni casti obsahuji value -> tohle retezit do Retval
            For Each Sval As String In OutHTML.Split(" ")

                PartStr = Sval.ToLower.Split("=")
                If PartStr(0) = "value" Then Retval = CDbl(PartStr(1))

            Next


        Catch ex As Exception

        End Try

        Threading.Thread.CurrentThread.CurrentCulture = tmpCi
        Return Retval

    End Function

End Class
