Imports System.IO

''' <summary>
''' Google panorama (GPano) properties of one of the listed photos. On OK the properties become
''' change entries in SeznamZmen, in place of entries for the same tags already there.
''' </summary>
Public Class GPano

    ''' <summary>
    ''' PictureFiles holds full paths; SelectedPicture is the path to show first and, after the
    ''' dialog, the last one chosen; SeznamZmen is the change list OK updates, and OK creates it
    ''' when the caller passed none.
    ''' </summary>
    Public Property PictureFiles As ArrayList = Nothing
    Public Property SelectedPicture As String = ""
    Public Property SeznamZmen As ArrayList = Nothing

    ''' <summary>
    ''' Rebuilt for every photo chosen, so only the values of the photo selected when OK is pressed
    ''' become changes.
    ''' </summary>
    Private Vlastnosti As GPanoProperties = Nothing

    Private Sub GPano_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim item As ComboboxItem_ex = Nothing

        ComboBox1.DisplayMember = "Text"
        If PictureFiles IsNot Nothing Then
            For Each f As String In PictureFiles
                item = New ComboboxItem_ex(Path.GetFileName(f), f)
                ComboBox1.Items.Add(item)
                ' Setting SelectedItem raises SelectedIndexChanged, which loads that photo at
                ' once.
                If f = SelectedPicture Then ComboBox1.SelectedItem = item
            Next
        End If
        ' When no path matches SelectedPicture the first photo is taken; with an empty list
        ' nothing is selected, Vlastnosti stays Nothing and OK adds no changes.
        If ComboBox1.SelectedIndex = -1 And ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The combo shows Text, the file name, while Hodnota carries the full path used to open
        ' the file.
        SelectedPicture = CType(ComboBox1.SelectedItem, ComboboxItem_ex).Hodnota
        Vlastnosti = New GPanoProperties
        Vlastnosti.UsePanoramaViewer = True
        Vlastnosti.ProjectionType = "equirectangular"

        ' The whole picture is taken as the full panorama until the photo says otherwise.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        Try
            ' FileShare.ReadWrite lets the photo be read even while another handle has it open for
            ' writing.
            Using fs As New FileStream(SelectedPicture, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using img As Image = Image.FromStream(fs, False, False)
                    ' k fits the image inside the box while keeping its shape: a 400x300 box and
                    ' an 8000x4000 image give k = Min(0.05, 0.075) = 0.05, so a 400x200 thumbnail;
                    ' Math.Max keeps each side at least 1 pixel.
                    Dim k As Double = Math.Min(PictureBox1.Width / img.Width, PictureBox1.Height / img.Height)
                    PictureBox1.Image = img.GetThumbnailImage(Math.Max(1, CInt(img.Width * k)), Math.Max(1, CInt(img.Height * k)), Nothing, IntPtr.Zero)
                    ' Full panorama and cropped area both start as the whole image size;
                    ' NactiZFotky may replace them with the values the photo already holds.
                    Vlastnosti.FullPanoWidthPixels = img.Width
                    Vlastnosti.FullPanoHeightPixels = img.Height
                    Vlastnosti.CroppedAreaImageWidthPixels = img.Width
                    Vlastnosti.CroppedAreaImageHeightPixels = img.Height
                End Using
            End Using
        Catch ex As Exception
        End Try

        Try
            ' A failure while reading the tags keeps the defaults set above, so the grid still
            ' shows a complete set of values.
            NactiZFotky(SelectedPicture, Vlastnosti)
        Catch ex As Exception
        End Try
        PropertyGrid1.SelectedObject = Vlastnosti
    End Sub

    ''' <summary>
    ''' Takes the GPS position and the GPano values the photo already has. The property of each
    ''' value has the name of its GPanoEnum member.
    ''' </summary>
    Private Sub NactiZFotky(ByVal soubor As String, ByVal p As GPanoProperties)
        Dim md As New EXIFeditor.Metadata(soubor, funkce.MDXML.GetMetadataDatatable)
        Dim radek As MDXMLclass.metadataRow = Nothing
        Dim hodnota As Object = Nothing

        md.ReadAllMetadata()
        p.GPSLatitudeRef = md.EXIF_GPS_LatitudeRef
        p.GPSLatitude = md.EXIF_GPS_Latitude
        p.GPSLongitudeRef = md.EXIF_GPS_LongitudeRef
        p.GPSLongitude = md.EXIF_GPS_Longitude

        For Each id As GPanoProperties.GPanoEnum In [Enum].GetValues(GetType(GPanoProperties.GPanoEnum))
            ' Only members numbered from UsePanoramaViewer up are read in this loop, and each
            ' member's number is used as the tag's metadata ID in MDXML.
            If id >= GPanoProperties.GPanoEnum.UsePanoramaViewer Then
                Try
                    radek = funkce.MDXML.Get_Metadata_DataByID(CInt(id))(0)
                    If md.y.ContainsKey(radek.TagName) Then
                        hodnota = EXIFeditor.Metadata.GetStringValue(CType(md.y(radek.TagName), EXIFeditor.Metadata.MD_row))
                        ' CallByName sets the property named like the enum member, converting the
                        ' text value by late binding; a missing metadata row or a failed
                        ' conversion is swallowed and leaves that property as it was.
                        CallByName(p, id.ToString, CallType.Let, hodnota)
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim nove As ArrayList = Nothing

        If Vlastnosti IsNot Nothing Then
            nove = Vlastnosti.GetAllPZ
            If SeznamZmen Is Nothing Then SeznamZmen = New ArrayList
            For Each pz As EXIFeditor.PopisZmen In nove
                ' Walks backward so RemoveAt never shifts an unvisited entry into the current
                ' index; every older entry with the same Nazev is removed, then the new ones are
                ' appended at the end.
                For i As Integer = SeznamZmen.Count - 1 To 0 Step -1
                    If CType(SeznamZmen(i), EXIFeditor.PopisZmen).Nazev = pz.Nazev Then SeznamZmen.RemoveAt(i)
                Next
            Next
            SeznamZmen.AddRange(nove)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
