' Reads, shows and rewrites the metadata of JPEG, TIFF and PNG files (EXIF IFD0, Exif and GPS
' sub-IFDs, IPTC, XMP, PNG tEXt) through WPF BitmapMetadata query paths. A table of tag
' definitions (MDxml_dt) drives reading: each row's class, IFD, tag number and name become a
' query, and every value found is stored as an MD_row in MData under the row's TagName.
' ZapsatBezRekomprese decodes the frames, applies a list of changes to cloned metadata, encodes
' into a temp file, and then UlozitSoubor copies that file over the original or into an output
' folder. Shared helpers convert raw EXIF values (64-bit packed rationals, GPS triples, UCS2 and
' comment byte arrays) into text or doubles and back. ReadAllMetadata must run before the value
' properties or a save, since both work from MData.
Imports System.IO
Imports System.Text
Imports System.Windows.Media.Imaging
Imports funkce
Imports System.Data.SqlClient
Imports GEOCODE

Public Class Metadata
    ''' <summary>
    ''' Values read from the current file, keyed by the definition's TagName (e.g. "Image.Make"),
    ''' each an MD_row. Hashtable.Add throws on a repeated key and the readers catch that, so when
    ''' two definitions share a name the first one read is kept.
    ''' </summary>
    Private MData As Hashtable = New Hashtable
    Private mLogList As ArrayList
    ''' <summary>
    ''' Passed as the PaddingSchema:Padding value for JPEG frames in ZapsatBezRekomprese.
    ''' </summary>
    Private Const MetadataPaddingSize As UInteger = 2048
    ''' <summary>
    ''' Same strings as the EXIF_GPS* constants below; all of them match MData keys.
    ''' </summary>
    Public Const GPSAlt As String = "GPSInfo.GPSAltitude"
    Public Const GPSAltRef As String = "GPSInfo.GPSAltitudeRef"
    Public Const GPSLat As String = "GPSInfo.GPSLatitude"
    Public Const GPSLatRef As String = "GPSInfo.GPSLatitudeRef"
    Public Const GPSLong As String = "GPSInfo.GPSLongitude"
    Public Const GPSLongRef As String = "GPSInfo.GPSLongitudeRef"
    '/////////////////////////////////////////////////////////////////

    Public Const Q_IPTC_JPG As String = "/app13/irb/8bimiptc/iptc/"
    ''' <summary>
    ''' Query templates. In the EXIF ones "#" is replaced by the definition's numeric Tag, e.g. Tag
    ''' "100" in Q_EXIF_IFD0_JPG gives "/app1/ifd/{ushort=100}". The IPTC prefixes get the TagName
    ''' appended, and in Q_tEXt_PNG "#" becomes the TagName. TIFF paths are also used for PNG in
    ''' ReadAllEXIFbased.
    ''' </summary>
    Public Const Q_IPTC_TIFF As String = "/ifd/iptc/"
    Public Const Q_EXIF_IFD0_JPG As String = "/app1/ifd/{ushort=#}"
    Public Const Q_EXIF_Photo_JPG As String = "/app1/ifd/exif/subifd:{ushort=#}"
    Public Const Q_EXIF_GPS_JPG As String = "/app1/ifd/gps/subifd:{ulong=#}"
    Public Const Q_EXIF_Image_TIFF As String = "/ifd/{ushort=#}"
    Public Const Q_EXIF_Photo_TIFF As String = "/ifd/exif/subifd:{ushort=#}"
    Public Const Q_EXIF_GPS_TIFF As String = "/ifd/gps/subifd:{ulong=#}"
    ''' <summary>
    ''' Thumbnail paths read by GetThumnailImage; the result is expected to be a BitmapMetadataBlob
    ''' holding encoded image bytes.
    ''' </summary>
    Public Const Q_IFD1_JPG As String = "/app1/{ushort=1}/"
    Public Const Q_IFD1_TIFF As String = "/ifd/{ushort=330}/"
    Public Const Q_tEXt_PNG As String = "/tEXt/#"
    '/////////////////////////////////////////////////////

    Public Shared T_Byte As String = "Byte"
    ''' <summary>
    ''' Type names compared with the definition table's TagType and with MD_row.Type. GetStringValue
    ''' lower-cases both sides, so the case used in the table does not matter there, but the readers
    ''' compare with T_Date exactly.
    ''' </summary>
    Public Shared T_Comment As String = "Comment"
    Public Shared T_Date As String = "Date"
    Public Shared T_GPSRational As String = "GPSRational"
    Public Shared T_Long As String = "Long"
    Public Shared T_Rational As String = "Rational"
    Public Shared T_Short As String = "Short"
    Public Shared T_SRational As String = "SRational"
    Public Shared T_String As String = "String"
    Public Shared T_Time As String = "Time"
    Public Shared T_Undefined As String = "Undefined"
    Public Shared T_UCS2 As String = "UCS2"
    Public Shared T_UCS2Multi As String = "UCS2Multi"

    ''' <summary>
    ''' MData keys used by the GetEXIF* helpers and by EXIFDateTime.
    ''' </summary>
    Public Const EXIF_MakeName As String = "Image.Make"
    Public Const EXIF_ModelName As String = "Image.Model"
    Public Const EXIF_DateTime As String = "Image.DateTime"
    Public Const EXIF_FnumberName As String = "Photo.FNumber"
    Public Const EXIF_ExposureTimeName As String = "Photo.ExposureTime"
    Public Const EXIF_GPSLatitudeRef As String = "GPSInfo.GPSLatitudeRef"
    Public Const EXIF_GPSLatitude As String = "GPSInfo.GPSLatitude"
    Public Const EXIF_GPSLongitudeRef As String = "GPSInfo.GPSLongitudeRef"
    Public Const EXIF_GPSLongitude As String = "GPSInfo.GPSLongitude"
    Public Const EXIF_GPSAltitudeRef As String = "GPSInfo.GPSAltitudeRef"
    Public Const EXIF_GPSAltitude As String = "GPSInfo.GPSAltitude"
    Private Const ThumbnailWidth As Integer = 160
    Private Const ThumbnailHeight As Integer = 120

    ''' <summary>
    ''' Public countener for all loged actions.
    ''' </summary>
    Public ReadOnly Property LogList As ArrayList
        Get
            ' Returns the live list. ZapsatBezRekomprese clears it and refills it on each call, so
            ' a reference held by the caller changes too.
            Return mLogList
        End Get
    End Property
    ''' <summary>
    ''' Vrátí interní pole MData s veškerými načtenými metadaty souboru.
    ''' </summary>
    Public ReadOnly Property y As Hashtable
        Get
            ' Returns MData itself. UlozitSoubor takes this reference before calling
            ' ReadAllMetadata and still sees the values, because that call clears and refills the
            ' same table instead of replacing it.
            Return MData
        End Get
    End Property
    ''' <summary>
    ''' Returns the boxed MD_row for a TagName, or Nothing when that tag was not read.
    ''' </summary>
    Default Public ReadOnly Property GetValue(ByVal TagName As String) As Object
        Get
            Return MData(TagName)
        End Get
    End Property
    Public ReadOnly Property EXIFMake As String
        Get
            Return GetEXIFMake(MData)
        End Get
    End Property
    Public ReadOnly Property EXIFModel As String
        Get
            Return GetEXIFModel(MData)
        End Get
    End Property
    Public ReadOnly Property EXIFDateTime As Date
        Get
            ' For a Date-typed definition the readers have already parsed the value into a Date,
            ' so CDate only unboxes it. When parsing failed, the value is the default Date made by
            ' getDateValue.
            Dim mdr As MD_row = CType(MData(EXIF_DateTime), MD_row)
            Return CDate(mdr.Value)
        End Get
    End Property
    Public ReadOnly Property EXIF_GPS_Latitude As Double
        Get
            ' Latitude and longitude come back as unsigned decimal degrees from GetGPSDouble. The
            ' hemisphere is held only in the Ref properties, so callers apply the sign themselves.
            ' Without both latitude and longitude entries the result is 0.
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLatitude
            End If
            Return 0
        End Get
    End Property
    Public ReadOnly Property EXIF_GPS_Longitude As Double
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLongitude
            End If
            Return 0
        End Get
    End Property
    Public ReadOnly Property EXIF_GPS_LatitudeRef As String
        Get
            ' Returns Nothing unless both latitude and longitude were read. Otherwise it returns
            ' the Ref value as stored, or "" if that entry is missing.
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLatitudeRef
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property EXIF_GPS_LongitudeRef As String
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLongitudeRef
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property GetFileType As TypSouboruEnum
        Get
            ' Decided by the extension of myFilename, case-insensitively. "PHOTO.TIFF" gives TIFF,
            ' and any unknown extension falls back to JPEG. After a save with SaveAs, the new name
            ' decides.
            Select Case Path.GetExtension(myFilename).ToLower
                Case ".jpg", ".jpeg"
                    Return TypSouboruEnum.JPEG
                Case ".tif", ".tiff"
                    Return TypSouboruEnum.TIFF
                Case ".png"
                    Return TypSouboruEnum.PNG
            End Select
            Return TypSouboruEnum.JPEG
        End Get
    End Property
    ''' <summary>
    ''' Decodes the bytes as little-endian UTF-16 (Encoding.Unicode), the reverse of
    ''' GetUCS2ByteArray. A value that is not a Byte() fails the cast and yields "".
    ''' </summary>
    Public Shared Function GetUCS2String(ByVal value As Object) As String
        Dim b() As Byte
        Dim ucs As Encoding = Encoding.Unicode
        Dim s As String = ""
        Try
            b = CType(value, Byte())
            s = New String(ucs.GetChars(b))
        Catch ex As Exception
        End Try


        Return s
    End Function

    ''' <summary>
    ''' Loads the definition table itself. Use the other constructor to share one loaded table
    ''' across many files.
    ''' </summary>
    Public Sub New(ByVal JmenoSouboru As String)
        Me.myFilename = JmenoSouboru
        Me.mLogList = New ArrayList
        Me.MDxml = New MDXMLclass
        Me.MDxml.LoadData()
        Me.MDxml_dt = Me.MDxml.GetMetadataDatatable
    End Sub
    ''' <summary>
    ''' Reuses a table that the caller has already loaded. MDxml is created here but LoadData is not
    ''' called on it.
    ''' </summary>
    Public Sub New(ByVal JmenoSouboru As String, ByRef MDXML_metadata_datatable As MDXMLclass.metadataDataTable)
        Me.myFilename = JmenoSouboru
        Me.mLogList = New ArrayList
        Me.MDxml = New MDXMLclass

        Me.MDxml_dt = MDXML_metadata_datatable
    End Sub
    ''' <summary>
    ''' Reads every definition group into MData. If the file cannot be opened or decoded, the method
    ''' returns before Clear, so values from an earlier read stay in MData.
    ''' </summary>
    Public Sub ReadAllMetadata()
        Cursor.Current = Cursors.WaitCursor
        Me.OpenStream(Me.myFilename)
        If Me.bmMetadata Is Nothing Then Exit Sub
        '==================================================
        Me.MData.Clear()
        ' Order matters only for repeated TagNames: EXIF sub-IFD rows are added first, then IFD0,
        ' GPS, IPTC, XMP and tEXt, and the first Add of a key wins.
        Me.ReadAllEXIFbased(Metadata_Class.EXIF)
        Me.ReadAllEXIFbased(Metadata_Class.IFD0)
        Me.ReadAllEXIFbased(Metadata_Class.GPSinfo)
        Me.ReadAllIPTC()
        Me.ReadAllXMP()
        Me.ReadAlltEXt()

        ' The stream stays open through all the reads above because bmMetadata was decoded from
        ' it.
        Me.myStream.Close()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Any failure (missing file, unknown extension, no frame metadata) leaves bmMetadata as
    ''' Nothing, which ReadAllMetadata checks before reading.
    ''' </summary>
    Private Sub OpenStream(ByVal Filename As String)

        Try
            Me.myStream = New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.Read)
            Me.bmMetadata = Metadata.GetMetadata(Me.myStream)
        Catch ex As Exception
            If Me.myStream IsNot Nothing Then Me.myStream.Close()
            Me.bmMetadata = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' For each IPTC definition, builds a path from the container prefix plus the TagName. In a
    ''' JPEG, a name "Keywords" gives "/app13/irb/8bimiptc/iptc/Keywords". Only tags that return a
    ''' non-Nothing value get an entry.
    ''' </summary>
    Private Sub ReadAllIPTC()
        Dim Xpath As String = ""
        Dim v As Object = Nothing
        Const where As String = "TagClass='IPTC'" 'IPTC is handled here, because it is not IFD0/1 based
        For Each dr As DataRow In Me.MDxml_dt.Select(where)
            Me.MDxml_dr = CType(dr, MDXMLclass.metadataRow)

            ' Keeps the UI responsive during long reads. MDxml_dr and md_rec are instance fields
            ' shared by every reader in this class.
            My.Application.DoEvents()
            Select Case Me.bmMetadata.Format.ToLower.Trim
                Case "jpg", "jpeg"
                    Xpath = Q_IPTC_JPG
                Case "tif", "tiff"
                    Xpath = Q_IPTC_TIFF
                Case "png"
                    Xpath = Q_tEXt_PNG
            End Select
            Xpath &= Me.MDxml_dr.TagName
            ' Per-row try: a path the container does not hold, or a repeated key in MData.Add,
            ' skips only this tag.
            Try
                v = Me.bmMetadata.GetQuery(Xpath)
                If v IsNot Nothing Then
                    Me.md_rec = New Metadata.MD_row
                    Me.md_rec.ID = Me.MDxml_dr.ID
                    Me.md_rec.TagClass = Me.MDxml_dr.TagClass
                    Me.md_rec.Tag = Me.MDxml_dr.Tag
                    Me.md_rec.Name = Me.MDxml_dr.TagName
                    Me.md_rec.IFD = Me.MDxml_dr.TagIFD
                    Me.md_rec.Type = Me.MDxml_dr.TagType
                    Me.md_rec.TypeFormat = Me.MDxml_dr.TagTypeFormat
                    Me.md_rec.Xpath = Xpath
                    Me.md_rec.GroupName = Me.MDxml_dr.groupname
                    Me.md_rec.EditControl = Me.MDxml_dr.EditControl
                    ' Date tags are parsed with the definition's TypeFormat. A value that does not
                    ' match becomes the default Date, not the raw string.
                    If Me.md_rec.Type.Equals(T_Date) Then
                        Me.md_rec.Value = getDateValue(v, Me.md_rec.TypeFormat)
                    Else
                        Me.md_rec.Value = v
                    End If
                    Me.md_rec.ValueNew = Nothing
                    Me.md_rec.Description = Me.MDxml_dr.TagDescription
                    Me.MData.Add(Me.MDxml_dr.TagName, Me.md_rec)
                End If

            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Reads the EXIF definitions of one IFD. SubType GPSinfo builds the filter "TagClass='EXIF'
    ''' AND TagIFD='GPSInfo'". For each row, "#" in the matching template is replaced by the row's
    ''' Tag, so Tag "2" in a JPEG gives "/app1/ifd/gps/subifd:{ulong=2}". Any format other than
    ''' jpg/jpeg uses the TIFF paths.
    ''' </summary>
    Private Sub ReadAllEXIFbased(ByVal SubType As Metadata_Class)
        Dim bmb As BitmapMetadataBlob = Nothing
        Dim Xpath As String = ""
        Dim v As Object = Nothing
        Dim s As String = "TagClass='EXIF' AND TagIFD='{0}'" 'EXIF is handled here, because it is IFD0/1 based

        Select Case SubType
            Case Metadata_Class.EXIF
                s = String.Format(s, "Exif")
            Case Metadata_Class.GPSinfo
                s = String.Format(s, "GPSInfo")
            Case Metadata_Class.IFD0
                s = String.Format(s, "IFD0")
        End Select

        For Each dr As DataRow In Me.MDxml_dt.Select(s)
            Me.MDxml_dr = CType(dr, MDXMLclass.metadataRow)

            My.Application.DoEvents()
            Try
                Select Case SubType
                    Case Metadata_Class.EXIF
                        If Me.bmMetadata.Format.ToLower.Trim = "jpg" Or Me.bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            Xpath = Q_EXIF_Photo_JPG.Replace("#", Me.MDxml_dr.Tag)
                        Else
                            Xpath = Q_EXIF_Photo_TIFF.Replace("#", Me.MDxml_dr.Tag)
                        End If
                    Case Metadata_Class.GPSinfo
                        If Me.bmMetadata.Format.ToLower.Trim = "jpg" Or Me.bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            Xpath = Q_EXIF_GPS_JPG.Replace("#", Me.MDxml_dr.Tag)
                        Else
                            Xpath = Q_EXIF_GPS_TIFF.Replace("#", Me.MDxml_dr.Tag)
                        End If
                    Case Metadata_Class.IFD0
                        If Me.bmMetadata.Format.ToLower.Trim = "jpg" Or Me.bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            Xpath = Q_EXIF_IFD0_JPG.Replace("#", Me.MDxml_dr.Tag)
                        Else
                            Xpath = Q_EXIF_Image_TIFF.Replace("#", Me.MDxml_dr.Tag)
                        End If
                End Select

                v = Me.bmMetadata.GetQuery(Xpath)
                If v IsNot Nothing Then
                    Me.md_rec = New Metadata.MD_row
                    Me.md_rec.ID = Me.MDxml_dr.ID
                    Me.md_rec.TagClass = Me.MDxml_dr.TagClass
                    Me.md_rec.Tag = Me.MDxml_dr.Tag
                    Me.md_rec.Name = Me.MDxml_dr.TagName
                    Me.md_rec.IFD = Me.MDxml_dr.TagIFD
                    Me.md_rec.Type = Me.MDxml_dr.TagType
                    Me.md_rec.TypeFormat = Me.MDxml_dr.TagTypeFormat
                    Me.md_rec.Xpath = Xpath
                    Me.md_rec.GroupName = Me.MDxml_dr.groupname
                    Me.md_rec.EditControl = Me.MDxml_dr.EditControl
                    If Me.md_rec.Type.Equals(T_Date) Then
                        Me.md_rec.Value = getDateValue(v, Me.md_rec.TypeFormat)
                    ElseIf TypeOf v Is BitmapMetadataBlob Then
                        bmb = CType(v, BitmapMetadataBlob)
                        If Not Me.md_rec.Name = "Photo.MakerNote" Then
                            If My.Settings.EditUnspecifiedAsByte Then Me.md_rec.Type = T_Byte
                            Me.md_rec.Value = bmb.GetBlobValue
                        End If
                    Else
                        Me.md_rec.Value = v
                    End If
                    Me.md_rec.ValueNew = Nothing
                    Me.md_rec.Description = Me.MDxml_dr.TagDescription
                    Me.MData.Add(Me.MDxml_dr.TagName, Me.md_rec)
                End If

            Catch ex As Exception
            End Try
        Next


    End Sub
    ''' <summary>
    ''' For XMP, the query comes from the row's per-format column, with "#" replaced by the TagName.
    ''' </summary>
    Private Sub ReadAllXMP()
        Dim Xpath As String = ""
        Dim Xpath2 As String = ""
        Dim Xpath3 As String = ""
        Dim v As Object = Nothing
        'XMP is handled here, because it is not IFD0/1 based
        Const where As String = "TagClass='XMP'"
        For Each dr As DataRow In Me.MDxml_dt.Select(where)
            Me.MDxml_dr = CType(dr, MDXMLclass.metadataRow)
            My.Application.DoEvents()
            Select Case Me.bmMetadata.Format.ToLower.Trim
                Case "jpg", "jpeg"
                    Xpath = Me.MDxml_dr.TagQueryJPG
                Case "tif", "tiff"
                    Xpath = Me.MDxml_dr.TagQueryTIFF
                Case "png"
                    Xpath = Me.MDxml_dr.TagQueryPNG
            End Select
            Xpath = Xpath.Replace("#", Me.MDxml_dr.TagName)
            Try
                v = Me.bmMetadata.GetQuery(Xpath)
                ' A nested result (array or language alternative) is replaced by its first item
                ' "/{ulong=0}", or by "/x-default" if that query throws. The deeper path is what
                ' gets stored in Xpath, so a later write targets that item. If the first query
                ' returns Nothing without throwing, the tag is skipped.
                If TypeOf v Is BitmapMetadata Then
                    Try
                        'mame to jeste o uroven vys
                        Xpath2 = Xpath & "/{ulong=0}"
                        v = Me.bmMetadata.GetQuery(Xpath2)
                        Xpath = Xpath2
                    Catch ex As Exception
                        Xpath3 = Xpath & "/x-default"
                        v = Me.bmMetadata.GetQuery(Xpath3)
                        Xpath = Xpath3
                    End Try
                End If
                If v IsNot Nothing Then
                    Me.md_rec = New Metadata.MD_row
                    Me.md_rec.ID = Me.MDxml_dr.ID
                    Me.md_rec.TagClass = Me.MDxml_dr.TagClass
                    Me.md_rec.Tag = Me.MDxml_dr.Tag
                    Me.md_rec.Name = Me.MDxml_dr.TagName
                    Me.md_rec.IFD = Me.MDxml_dr.TagIFD
                    Me.md_rec.Type = Me.MDxml_dr.TagType
                    Me.md_rec.TypeFormat = Me.MDxml_dr.TagTypeFormat
                    Me.md_rec.Xpath = Xpath
                    Me.md_rec.GroupName = Me.MDxml_dr.groupname
                    Me.md_rec.EditControl = Me.MDxml_dr.EditControl
                    If Me.md_rec.Type.Equals(T_Date) Then
                        Me.md_rec.Value = getDateValue(v, Me.md_rec.TypeFormat)
                    Else
                        Me.md_rec.Value = v
                    End If
                    Me.md_rec.ValueNew = Nothing
                    Me.md_rec.Description = Me.MDxml_dr.TagDescription
                    Me.MData.Add(Me.MDxml_dr.TagName, Me.md_rec)
                End If

            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Reads tEXt chunks at "/tEXt/" plus the TagName. For a file that is not PNG, the method
    ''' returns at the first definition row, so nothing is read.
    ''' </summary>
    Private Sub ReadAlltEXt()
        Dim Xpath As String = ""
        Dim Xpath2 As String = ""
        Dim Xpath3 As String = ""
        Dim v As Object = Nothing
        'tEXt is handled here, because it is not IFD0/1 based
        Const where As String = "TagClass='tEXt'"
        For Each dr As DataRow In Me.MDxml_dt.Select(where)
            Me.MDxml_dr = CType(dr, MDXMLclass.metadataRow)
            My.Application.DoEvents()
            ' For a non-PNG file this exits the whole method, not just the current row.
            If Me.bmMetadata.Format.ToLower.Trim <> "png" Then Exit Sub
            Xpath = Q_tEXt_PNG
            Xpath = Xpath.Replace("#", Me.MDxml_dr.TagName)
            Try
                v = Me.bmMetadata.GetQuery(Xpath)
                If TypeOf v Is BitmapMetadata Then
                    Try
                        'mame to jeste o uroven vys
                        Xpath2 = Xpath & "/{ulong=0}"
                        v = Me.bmMetadata.GetQuery(Xpath2)
                        Xpath = Xpath2
                    Catch ex As Exception
                        Xpath3 = Xpath & "/x-default"
                        v = Me.bmMetadata.GetQuery(Xpath3)
                        Xpath = Xpath3
                    End Try
                End If
                If v IsNot Nothing Then
                    Me.md_rec = New Metadata.MD_row
                    Me.md_rec.ID = Me.MDxml_dr.ID
                    Me.md_rec.TagClass = Me.MDxml_dr.TagClass
                    Me.md_rec.Tag = Me.MDxml_dr.Tag
                    Me.md_rec.Name = Me.MDxml_dr.TagName
                    Me.md_rec.IFD = Me.MDxml_dr.TagIFD
                    Me.md_rec.Type = Me.MDxml_dr.TagType
                    Me.md_rec.TypeFormat = Me.MDxml_dr.TagTypeFormat
                    Me.md_rec.Xpath = Xpath
                    Me.md_rec.GroupName = Me.MDxml_dr.groupname
                    Me.md_rec.EditControl = Me.MDxml_dr.EditControl
                    If Me.md_rec.Type.Equals(T_Date) Then
                        Me.md_rec.Value = getDateValue(v, Me.md_rec.TypeFormat)
                    Else
                        Me.md_rec.Value = v
                    End If
                    Me.md_rec.ValueNew = Nothing
                    Me.md_rec.Description = Me.MDxml_dr.TagDescription
                    Me.MData.Add(Me.MDxml_dr.TagName, Me.md_rec)
                End If

            Catch ex As Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Picks the decoder from the stream's file extension and returns only the first frame's
    ''' metadata. For an unknown extension bd stays Nothing and the Frames call throws; OpenStream
    ''' and GetThumnailImage both catch this.
    ''' </summary>
    Private Shared Function GetMetadata(ByVal FS As FileStream) As BitmapMetadata
        Dim bd As Object = Nothing

        Select Case System.IO.Path.GetExtension(FS.Name).ToLower.Trim
            Case ".jpg", ".jpeg"
                bd = New JpegBitmapDecoder(CType(FS, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
            Case ".tiff", ".tif"
                bd = New TiffBitmapDecoder(CType(FS, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
            Case ".png"
                bd = New PngBitmapDecoder(CType(FS, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
        End Select

        Return CType(bd.Frames(0).Metadata, BitmapMetadata)
    End Function


    Private Function GetByteArray(ByVal header As String, ByVal delka As Integer) As Byte()
        Dim b() As Byte = Nothing
        Dim Pos As Integer = 0
        Dim retezec As String
        Dim pismeno As Char
        Try
            ReDim b(delka - 1)

            For Each retezec In header.Split(CChar("\"))
                If IsNumeric(retezec) Then
                    b(Pos) = CByte(retezec)
                    Pos += 1
                Else
                    For Each pismeno In retezec
                        b(Pos) = CByte(Asc(pismeno))
                        Pos += 1
                    Next pismeno
                End If
            Next retezec
        Catch ex As Exception

        End Try

        Return b
    End Function
    Private Function PorovnejHlavicku(ByVal bvyrobce() As Byte, ByRef bdata() As Byte) As Boolean
        Dim b As Boolean = True
        Dim i As Integer
        Try
            For i = 0 To bvyrobce.Length - 1
                If Not bvyrobce(i) = bdata(i) Then
                    Return False
                End If
            Next
        Catch ex As Exception
            b = False
        End Try


        Return b
    End Function
    ''' <summary>
    ''' Shows ValueNew when set, otherwise Value, formatted by the entry's type. A type not listed
    ''' leaves the result Nothing. If the definition has index rows for this ID, the value is used
    ''' as a position in that array and its label is appended: value 1 gives "1 (label of row 1)".
    ''' The rows must therefore be ordered by value. An out-of-range value is caught and keeps the
    ''' plain text.
    ''' </summary>
    Public Shared Function GetStringValue(ByVal mdr As MD_row) As String

        Dim val As String = Nothing
        Dim obj As Object = Nothing
        Dim indexy() As MDXMLclass.metadata_indexRow
        Try
            If mdr.ValueNew Is Nothing Then obj = mdr.Value Else obj = mdr.ValueNew


            Select Case mdr.Type.Trim.ToLower
                Case T_Byte.ToLower
                    val = getByteString(obj)
                Case T_Comment.ToLower
                    val = getCommentString(obj)
                Case T_Date.ToLower
                    ' Colon-separated date with 24-hour time, e.g. "yyyy:MM:dd HH:mm:ss".
                    val = CDate(obj).ToString("yyyy:MM:dd HH:mm:ss")
                Case T_GPSRational.ToLower
                    val = GetGPSRationalString(obj)
                Case T_Rational.ToLower, T_SRational.ToLower
                    val = GetRationalString(obj)
                Case T_String.ToLower, T_Short.ToLower, T_Long.ToLower
                    If TypeOf obj Is String Then
                        val = obj.ToString
                    Else
                        val = CStr(obj)
                    End If
                Case T_Time.ToLower
                    val = CDate(obj).ToString
                Case T_UCS2.ToLower, T_UCS2Multi.ToLower
                    val = GetUCS2String(obj)
                Case T_Undefined.ToLower
                    val = getByteString(obj)

            End Select
            indexy = funkce.MDXML.Get_Metadata_index_ByID(mdr.ID)
            If indexy.Length > 0 Then
                val = String.Format("{0} ({1})", val, indexy(CInt(obj)).Label)
            End If
        Catch ex As Exception

        End Try


        Return val
    End Function

    ''' <summary>
    ''' Wraps a bare value in an MD_row with ID 0, so the index-label lookup runs for ID 0.
    ''' </summary>
    Public Shared Function GetStringValue(ByVal Value As Object, ByVal TagType As String) As String
        Dim md As MD_row = New MD_row
        Dim val As String = Nothing
        Try
            md = New MD_row
            md.Value = Value
            md.Type = TagType
            val = GetStringValue(md)

        Catch ex As Exception
        End Try
        Return val
    End Function
    Private Shared Function GetValueFromBlob(ByVal blob As BitmapMetadataBlob) As String
        Dim vstup() As Byte
        vstup = blob.GetBlobValue
        Return getByteString(vstup)
    End Function

    ''' <summary>
    ''' Writes each byte in decimal after a "0x" prefix, separated by spaces: {10, 255} gives "0x10
    ''' 0x255". Input that is not a Byte() gives "".
    ''' </summary>
    Public Shared Function getByteString(ByVal Val As Object) As String
        Dim s As String = ""
        Dim b As Byte
        Dim vstup() As Byte
        Try
            vstup = CType(Val, Byte())
            For Each b In Val
                s &= "0x" & b.ToString & " "
            Next
            s = s.Trim
        Catch ex As Exception
        End Try

        Return s
    End Function
    ''' <summary>
    ''' Parses with the current culture and the definition's exact format. On a mismatch it returns
    ''' New Date (midnight of year 1), which is an expected result for non-conforming files.
    ''' </summary>
    Private Shared Function getDateValue(ByVal Val As Object, ByVal DateFormat As String) As Date
        Dim kult As System.Globalization.CultureInfo
        Dim d As Date = New Date
        kult = System.Globalization.CultureInfo.CurrentCulture
        Try
            d = Date.ParseExact(CStr(Val), DateFormat, kult)
        Catch ex As Exception
            'value in file was not compliant with Tag definition, so error is normal
        End Try
        Return d
    End Function

    ''' <summary>
    ''' The first 8 bytes of a comment name its encoding and are compared with the Ascii_kod and
    ''' Unicode_kod headers. An unknown header falls back to ASCII. The text is then decoded from
    ''' byte 8 to the end. Any exception, including input shorter than 8 bytes, gives "".
    ''' </summary>
    Private Shared Function getCommentString(ByVal Val As Object) As String
        Dim VstupniPolePlVelikosti(7) As Byte
        Dim VstupniPole() As Byte = Nothing
        Dim Kodovani As Encoding = Encoding.ASCII
        Dim Vystupek As String = ""
        Try
            VstupniPole = CType(Val, Byte()) 'nacteni pole aby se lepe provadelo v debugu
            Array.Copy(VstupniPole, VstupniPolePlVelikosti, 8) ' Zjisteni typu kodovani
            Dim Znaky(7) As Char
            Kodovani.GetChars(VstupniPole, 0, 8, Znaky, 0)
            Dim Kod As New String(Znaky)
            Dim Vstup2(VstupniPole.Length - 10) As Byte
            Array.Copy(VstupniPole, 8, Vstup2, 0, Vstup2.Length)
            Select Case Kod
                Case New String(Kodovani.GetChars(Ascii_kod))
                    Kodovani = Encoding.ASCII
                Case New String(Kodovani.GetChars(Unicode_kod))
                    Kodovani = Encoding.Unicode
                Case Else
                    Kodovani = Encoding.ASCII
            End Select

            Dim Vystupek2(Kodovani.GetCharCount(Vstup2)) As Char
            Kodovani.GetChars(VstupniPole, 8, VstupniPole.Length - 8, Vystupek2, 0) ' Aplikace kodovani
            Vystupek = New String(Vystupek2)

        Catch ex As Exception
            Vystupek = ""
        End Try
        Return Vystupek
    End Function
    ''' <summary>
    ''' Vrací pole bytů obsahující vstupní hodnotu ve formátu commentu.
    ''' </summary>
    Public Shared Function GetCommentArray(ByVal Value As String) As Byte()
        ' The header comes from the UserCommentEncoding setting ("ASCII" or "UNICODE", trimmed,
        ' any case). With ASCII, "Hi" becomes the 8 header bytes followed by 72, 105: 10 bytes in
        ' all. With any other setting the header is Nothing, AddRange throws, and the result is
        ' Nothing.
        Dim obsah As String
        Dim list As ArrayList = New ArrayList
        Dim bytarrstartsring() As Byte = Nothing
        Dim bytarr() As Byte = Nothing
        Dim kodovani As Encoding = Encoding.ASCII
        Try

            obsah = My.Settings.UserCommentEncoding.ToUpper.Trim
            Select Case obsah
                Case "ASCII"
                    bytarrstartsring = Metadata.Ascii_kod
                    kodovani = Encoding.ASCII
                Case "UNICODE"
                    bytarrstartsring = Metadata.Unicode_kod
                    kodovani = Encoding.Unicode

            End Select
            list.AddRange(bytarrstartsring)
            bytarrstartsring = kodovani.GetBytes(Value)
            list.AddRange(bytarrstartsring)

            ReDim bytarr(list.Count - 1)
            Dim i As Integer
            For i = 0 To list.Count - 1
                bytarr(i) = CByte(list.Item(i))
            Next
        Catch ex As Exception

        End Try


        Return bytarr
    End Function
    ''' <summary>
    ''' Expects three packed rationals (degrees, minutes, seconds). A zero element is kept as 0
    ''' without dividing. Packed 45/1, 30/1, 1234/100 gives 45° 30" 12.34'. Degrees and minutes are
    ''' rounded to whole numbers and seconds to 2 decimals. Any length other than 3, or a value that
    ''' is not a ULong(), gives "".
    ''' </summary>
    Private Shared Function GetGPSRationalString(ByVal Val As Object) As String
        Dim gpsdub() As Double
        Dim retval As String = ""
        Dim r() As ULong = New ULong(2) {}
        ReDim gpsdub(2)
        Try
            r = CType(Val, ULong())
            'R(0) = rhours R(1)=rminutes R(2)=rseconds
            If Not r.Length = 3 Then
                Return retval
            End If
            For i As Integer = 0 To 2
                If r(i) = 0 Then
                    gpsdub(i) = 0
                Else
                    gpsdub(i) = GetRationalDouble(r(i))
                End If
            Next
            retval = String.Format("{0}° {1}"" {2}'", Math.Round(gpsdub(0), 0), Math.Round(gpsdub(1), 0), Math.Round(gpsdub(2), 2))
        Catch ex As Exception

        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Převede hodnotu rational definovanou dvěma čísli na text.
    ''' </summary>
    Public Shared Function GetRationalString(ByVal Val As Object) As String
        Dim b() As Byte = Nothing
        Dim s As String = ""
        Try
            b = CType(BitConverter.GetBytes(Val), Byte())
            s = GetRational(b).ToString("/")
        Catch ex As Exception
            Return ""
        End Try
        Return s
    End Function
    ''' <summary>
    ''' Převádí pole bytů na strukturu Rational.
    ''' </summary>
    Public Shared Function GetRational(ByVal B As Byte()) As Rational
        Dim R As Rational = New Rational
        Dim N() As Byte = New Byte(3) {}
        Dim D() As Byte = New Byte(3) {}
        Array.Copy(B, 0, N, 0, 4)
        Array.Copy(B, 4, D, 0, 4)
        R.Denominator = GetInt32(D)
        R.Numerator = GetInt32(N)
        Return R
    End Function
    ''' <summary>
    ''' Převede hodnotu rational definovanou dvěmi čísly na double.
    ''' </summary>
    Public Shared Function GetRationalDouble(ByVal Val As Object) As Double
        'za predpokladu pouziti na GPS informace
        Dim buf As Byte() = Nothing
        Dim R As Rational = New Rational
        Dim Retval As Double = 0
        Try
            buf = CType((BitConverter.GetBytes(Val)), Byte())
            R = GetRational(buf)
            Retval = CDbl(R.Numerator) / CDbl(R.Denominator)

        Catch ex As Exception

        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Converts a degrees/minutes/seconds triple to decimal degrees: 45, 30 and 12.34 give 45 +
    ''' 30/60 + 12.34/3600 ≈ 45.503428. A wrong length or a value that is not a ULong() returns 0.
    ''' </summary>
    Public Shared Function GetGPSDouble(ByVal Val As Object) As Double
        Dim gpsdub() As Double
        Dim retval As Double = 0
        Dim bufval(2) As ULong

        ReDim gpsdub(2)
        Try
            bufval = CType(Val, ULong())
            'R(0) = rhours R(1)=rminutes R(2)=rseconds
            If Not bufval.Length = 3 Then Return 0
            For i As Integer = 0 To 2
                If bufval(i) = 0 Then
                    gpsdub(i) = 0
                Else
                    gpsdub(i) = GetRationalDouble(bufval(i))
                End If
            Next
            retval = gpsdub(0) + gpsdub(1) / 60 + gpsdub(2) / 3600
        Catch ex As Exception

        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Převede double na hodnotu typu rational odpovídající EXIFu 
    ''' zaokrouhluje dolů na tři desetinná místa.
    ''' </summary>
    Public Shared Function GetRationalFromDouble(ByVal Value As Double) As Object
        Dim retval As Object = Nothing
        Dim s As String = ""
        Try
            s = CStr(Math.Floor(Value * 1000)) & "/" & CStr(1000)
            retval = Metadata.GetRationalFromString(s)
        Catch ex As Exception

        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Parses "num/den" with CInt and packs it as a ULong, numerator in the low four bytes and
    ''' denominator in the high four. "1/250" gives 1 + 250 × 2^32 = 1073741824001. A missing "/" or
    ''' a non-numeric part returns Nothing.
    ''' </summary>
    Public Shared Function GetRationalFromString(ByVal Value As String) As Object
        Dim retval As Object = Nothing
        Dim r As Rational = New Rational
        Dim Nume(3) As Byte
        Dim Deno(3) As Byte
        Dim P(7) As Byte
        Try
            r.Numerator = CInt(Value.Split(CChar("/"))(0))
            r.Denominator = CInt(Value.Split(CChar("/"))(1))

            Nume = BitConverter.GetBytes(r.Numerator)
            Deno = BitConverter.GetBytes(r.Denominator)
            Array.Copy(Nume, 0, P, 0, 4)
            Array.Copy(Deno, 0, P, 4, 4)
            retval = BitConverter.ToUInt64(P, 0)
        Catch ex As Exception

        End Try
        Return retval
    End Function
    Public Shared Function GetGPSObject(ByVal Value As Double) As Object
        Dim Deg As Double
        Dim Retval As Object = Nothing
        Dim Rem1 As Double = 0
        Dim Min As Double = 0
        Dim s As String = ""
        Try
            ' The hemisphere is written by GetGPSRef, so only the size of the value goes here.
            Value = Math.Abs(Value)
            Deg = Math.Floor(Value)
            s = CStr(Deg) & "° "
            Rem1 = Math.Floor((Value - Deg) * 60)
            s &= CStr(Rem1) & """ "
            Min = Math.Round((Value - Deg - (Rem1 / 60)) * 3600, 2)
            s &= CStr(Min) & "'"
            Retval = GetGPSObject(s)
        Catch ex As Exception

        End Try
        Return Retval
    End Function
    ''' <summary>
    ''' Splits on °, " and '. The numeric pieces fill degrees, minutes and seconds in order, and a
    ''' missing piece stays 0. Degrees and minutes are packed as n/1, and seconds as round(100 ×
    ''' s)/100, so 15.5 gives 1550/100. More than three numeric pieces overflow ValueArr, and the
    ''' result is Nothing.
    ''' </summary>
    Public Shared Function GetGPSObject(ByVal Value As String) As Object
        Dim Retval As Object = Nothing
        Dim i As Integer = 0
        Dim ValueArr(2) As Double
        Dim Value2(2) As ULong
        Dim PoleVstup() As Byte
        Dim Hodnot() As Byte
        Dim Mertek() As Byte
        Dim v As String
        Dim delk() As Char = {CChar("°"), CChar(""""), CChar("'")}

        ReDim PoleVstup(7)
        ReDim Hodnot(3)
        ReDim Mertek(3)
        Try

            For Each v In Value.Split(delk)
                If IsNumeric(v) Then
                    ValueArr(i) = CDbl(v)
                    i += 1
                End If
            Next
            Hodnot = BitConverter.GetBytes(CInt(ValueArr(0)))
            Mertek = BitConverter.GetBytes(1)
            Array.Copy(Hodnot, 0, PoleVstup, 0, 4)
            Array.Copy(Mertek, 0, PoleVstup, 4, 4)
            Value2(0) = BitConverter.ToUInt64(PoleVstup, 0)


            Hodnot = BitConverter.GetBytes(CInt(ValueArr(1)))
            Mertek = BitConverter.GetBytes(1)
            Array.Copy(Hodnot, 0, PoleVstup, 0, 4)
            Array.Copy(Mertek, 0, PoleVstup, 4, 4)
            Value2(1) = BitConverter.ToUInt64(PoleVstup, 0)


            Hodnot = BitConverter.GetBytes(CInt(100 * ValueArr(2)))
            Mertek = BitConverter.GetBytes(100)
            Array.Copy(Hodnot, 0, PoleVstup, 0, 4)
            Array.Copy(Mertek, 0, PoleVstup, 4, 4)
            Value2(2) = BitConverter.ToUInt64(PoleVstup, 0)
            Retval = Value2
        Catch ex As Exception

        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Zero counts as N or E; only values below zero give S or W.
    ''' </summary>
    Public Shared Function GetGPSRef(ByVal Value As Decimal, ByVal isLatitude As Boolean) As String
        Dim Retval As String = ""
        Try
            If isLatitude Then
                If Value < 0 Then
                    Retval = "S"
                Else
                    Retval = "N"
                End If

            Else
                If Value < 0 Then
                    Retval = "W"
                Else
                    Retval = "E"
                End If
            End If
        Catch ex As Exception

        End Try

        Return Retval
    End Function
    ''' <summary>
    ''' Převádí řetězec na pole Byte(šítové) kódováné UCS2
    ''' </summary>
    ''' <param name="value">Převáděný řetězec</param>
    ''' <returns>Pole Bytů</returns>
    Public Shared Function GetUCS2ByteArray(ByVal value As String) As Byte()
        Dim retval() As Byte = Nothing
        Dim ucs As Encoding = Encoding.Unicode
        ' Output is little-endian UTF-16 (Encoding.Unicode). A two-byte null terminator is
        ' appended after the text.
        Try
            retval = ucs.GetBytes(value)
            ReDim Preserve retval(retval.Length + 1)
        Catch ex As Exception
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Reads only the first four bytes, in BitConverter byte order.
    ''' </summary>
    Private Shared Function GetInt32(ByVal B As Byte()) As Integer
        If B.Length < 4 Then Throw New ArgumentException("Data too short (4 bytes expected)", "B")

        Return BitConverter.ToInt32(B, 0)
    End Function
    ''' <summary>
    ''' Zkouší zjistit zda dodana hashtable obsahuje GPS informace.
    ''' </summary>
    ''' <param name="MD">Hashtable instance</param>
    ''' <returns>True pokud jsou nalezeny alespoň GPSlat a long, jinak false.</returns>
    Public Shared Function ContainsGPS(ByRef MD As Hashtable) As Boolean
        Dim mdr As Metadata.MD_row = New MD_row
        Dim b, b2 As Boolean
        b = False : b2 = False
        For Each Value As MD_row In MD.Values
            mdr = Value
            If mdr.Name = "GPSInfo.GPSLatitude" Then b = True
            If mdr.Name = "GPSInfo.GPSLongitude" Then b2 = True
        Next
        Return (b And b2)
    End Function
    ''' <summary>
    ''' Vrací strukturu GPS představující informace o umístění
    ''' </summary>
    Public Shared Function GPSinfo(ByRef MD As Hashtable) As GPS
        Dim poloha As Metadata.GPS = New Metadata.GPS
        Dim mdr As Metadata.MD_row = New MD_row
        Try
            If Not ContainsGPS(MD) Then Return poloha
            mdr = CType(MD.Item("GPSInfo.GPSLatitudeRef"), MD_row)
            poloha.GPSLatitudeRef = CStr(mdr.Value)
            mdr = CType(MD.Item("GPSInfo.GPSLatitude"), MD_row)
            poloha.GPSLatitude = GetGPSDouble(mdr.Value)
            mdr = CType(MD.Item("GPSInfo.GPSLongitudeRef"), MD_row)
            poloha.GPSLongitudeRef = CStr(mdr.Value)
            mdr = CType(MD.Item("GPSInfo.GPSLongitude"), MD_row)
            poloha.GPSLongitude = GetGPSDouble(mdr.Value)
            mdr = CType(MD.Item("GPSInfo.GPSAltitude"), MD_row)
            poloha.GPSAltitude = GetRationalDouble(mdr.Value)
            mdr = CType(MD.Item("GPSInfo.GPSAltitudeRef"), MD_row)
            poloha.GPSAltitudeRef = CStr(mdr.Value)

        Catch ex As Exception
            Return Nothing
        End Try

        Return poloha
    End Function
    ''' <summary>
    ''' Returns "" when the make was not read.
    ''' </summary>
    Public Shared Function GetEXIFMake(ByRef MD As Hashtable) As String
        Dim mdr As MD_row = New MD_row
        Dim val As String = ""
        Try
            If MD.ContainsKey(EXIF_MakeName) Then
                mdr = CType(MD.Item(EXIF_MakeName), MD_row)
                val = mdr.Value.ToString
            End If
        Catch ex As Exception

        End Try

        Return val
    End Function
    Public Shared Function GetEXIFModel(ByRef MD As Hashtable) As String
        Dim mdr As MD_row = New MD_row
        Dim val As String = ""
        Try
            If MD.ContainsKey(EXIF_ModelName) Then
                mdr = CType(MD.Item(EXIF_ModelName), MD_row)
                val = mdr.Value.ToString
            End If
        Catch ex As Exception

        End Try

        Return val
    End Function
    ''' <summary>
    ''' Reads the FNumber entry and rounds it to one decimal: packed 28/10 gives "2.8", with the
    ''' current culture's decimal separator. Returns "" when the entry is absent.
    ''' </summary>
    Public Shared Function GetEXIFShutter(ByRef MD As Hashtable) As String
        Dim mdr As MD_row = New MD_row
        Dim val As String = ""
        Try
            If MD.ContainsKey(EXIF_FnumberName) Then
                mdr = CType(MD.Item(EXIF_FnumberName), MD_row)
                val = Math.Round(GetRationalDouble(mdr.Value), 1).ToString
            End If
        Catch ex As Exception

        End Try

        Return val
    End Function
    ''' <summary>
    ''' Formats through GetStringValue, so a Rational-typed entry shows as e.g. "1/250".
    ''' </summary>
    Public Shared Function GetEXIFExposureTime(ByRef MD As Hashtable) As String
        Dim mdr As MD_row = New MD_row
        Dim val As String = ""
        Try
            If MD.ContainsKey(EXIF_ExposureTimeName) Then
                mdr = CType(MD.Item(EXIF_ExposureTimeName), MD_row)
                val = GetStringValue(mdr)
            End If
        Catch ex As Exception

        End Try

        Return val
    End Function

    ''' <summary>
    ''' Returns definition rows, not read values, for every tag whose TagType is exactly 'Date'.
    ''' </summary>
    Public Shared Function GetDatumoveTagy(ByVal MDXML_metadata_datatable As MDXMLclass.metadataDataTable) As ArrayList
        Const where As String = "TagType='Date'"
        Dim retarr As ArrayList = New ArrayList
        Dim mdxr As MDXMLclass.metadataRow
        Try
            For Each dr As DataRow In MDXML_metadata_datatable.Select(where)

                mdxr = CType(dr, MDXMLclass.metadataRow)
                retarr.Add(mdxr)
            Next
        Catch ex As Exception

        End Try

        Return retarr
    End Function

    ''' <summary>
    ''' Matches only the Tag number, ignoring class and IFD, so the first row wins when tags share a
    ''' number. Quotes are doubled for DataTable.Select syntax. With no match, indexing the empty
    ''' result throws and Nothing is returned.
    ''' </summary>
    Public Function GetDataByTag(ByVal Tag As String) As MDXMLclass.metadataRow
        Dim retval As MDXMLclass.metadataRow = Nothing
        Try
            retval = CType(Me.MDxml_dt.Select(String.Format("Tag='{0}'", Tag.Replace("'", "''")))(0), MDXMLclass.metadataRow)
        Catch ex As Exception

        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Looks up by class and name together. If either part is Nothing, Replace throws and Nothing
    ''' is returned.
    ''' </summary>
    Public Function GetDataByName(ByVal FullTag As FullTag) As MDXMLclass.metadataRow
        Dim retval As MDXMLclass.metadataRow = Nothing
        Try
            retval = CType(Me.MDxml_dt.Select(String.Format("TagClass='{0}' AND TagName='{1}'", FullTag.TagClass.Replace("'", "''"), FullTag.TagName.Replace("'", "''")))(0), MDXMLclass.metadataRow)
        Catch ex As Exception

        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Returns the row with this ID, or Nothing when there is none.
    ''' </summary>
    Public Function GetDataByID(ByVal ID As Integer) As MDXMLclass.metadataRow
        Dim retval As MDXMLclass.metadataRow = Nothing
        Try
            retval = CType(Me.MDxml_dt.Select(String.Format("ID={0}", ID))(0), MDXMLclass.metadataRow)
        Catch ex As Exception

        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Writes the changes in SeznamZmen to the file. Every frame of the source is decoded, its
    ''' metadata is cloned and edited, and the frames are encoded with the same format into a temp
    ''' file, which UlozitSoubor then moves into place. Every change is applied to every frame and
    ''' logged per frame. ReadAllMetadata should have run first, because paths and old values come
    ''' from MData. Returns LogList.
    ''' </summary>
    Public Function ZapsatBezRekomprese(ByVal SeznamZmen As ArrayList _
                                        , ByVal MEcmd As Boolean _
                                        , Optional ByVal DestinationPath As String = "" _
                                        , Optional ByVal SaveAs As String = "" _
                                        , Optional ByVal TiffCompression As System.Windows.Media.Imaging.TiffCompressOption = TiffCompressOption.None) As ArrayList

        Dim myStream As FileStream
        Dim Actual_decoder As BitmapDecoder
        Dim Actual_frame As BitmapFrame
        Dim actmdr As MD_row
        Dim zaznam As Metadata.Log = New Metadata.Log
        Dim POMD As Metadata
        Dim posMData As Hashtable


        myStream = New FileStream(Me.myFilename, FileMode.Open, FileAccess.Read)
        Actual_decoder = Nothing
        Actual_frame = Nothing
        Dim bmdata As BitmapMetadata = Nothing
        Dim jpegEnc As JpegBitmapEncoder
        Dim pngEnc As PngBitmapEncoder
        Dim tiffEnc As TiffBitmapEncoder
        ' The temp file keeps the source extension.
        Dim tempfile As String = GetTempFilename(IO.Path.GetExtension(Me.myFilename))
        jpegEnc = Nothing : tiffEnc = Nothing : pngEnc = Nothing
        Dim SaveStream As System.IO.FileStream = Nothing
        Dim QueryTemp As String = ""

        actmdr = New MD_row
        Dim pz As PopisZmen
        Dim AF As String
        Dim Odd As Object = Nothing
        POMD = Nothing
        posMData = New Hashtable
        pz = Nothing : AF = ""


        Try
            Me.mLogList.Clear()
            Select Case GetFileType
                Case TypSouboruEnum.JPEG '//Jpg

                    ' JPEG and TIFF use BitmapCacheOption.None, so pixels are read from myStream
                    ' when encoding. The stream is therefore closed only after Save.
                    Actual_decoder = New JpegBitmapDecoder(CType(myStream, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    jpegEnc = New JpegBitmapEncoder
                Case TypSouboruEnum.TIFF '//Tiff

                    Actual_decoder = New TiffBitmapDecoder(CType(myStream, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    tiffEnc = New TiffBitmapEncoder
                    tiffEnc.Compression = TiffCompression

                Case TypSouboruEnum.PNG
                    Actual_decoder = New PngBitmapDecoder(CType(myStream, Stream), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
                    pngEnc = New PngBitmapEncoder
            End Select
            ' posMData is the same table as MData, filled by ReadAllMetadata.
            posMData = MData
            For Each Actual_frame In Actual_decoder.Frames
                If Not Actual_frame Is Nothing And Not Actual_frame.Metadata Is Nothing Then
                    ' Metadata from a decoder is frozen, so the edits go to a writable clone.
                    bmdata = CType(Actual_frame.Metadata.Clone, BitmapMetadata)
                    If GetFileType = TypSouboruEnum.JPEG Then
                        ' Reserves MetadataPaddingSize bytes of padding in the EXIF, Exif sub-IFD
                        ' and XMP blocks. TIFF and PNG get none.
                        bmdata.SetQuery("/app1/ifd/PaddingSchema:Padding", MetadataPaddingSize)
                        bmdata.SetQuery("/app1/ifd/exif/PaddingSchema:Padding", MetadataPaddingSize)
                        bmdata.SetQuery("/xmp/PaddingSchema:Padding", MetadataPaddingSize)
                    End If
                    Select Case GetFileType
                        Case TypSouboruEnum.JPEG
                            jpegEnc.Frames.Add(BitmapFrame.Create(CType(Actual_frame, BitmapSource), Actual_frame.Thumbnail, bmdata, Actual_frame.ColorContexts))
                        Case TypSouboruEnum.TIFF
                            tiffEnc.Frames.Add(BitmapFrame.Create(CType(Actual_frame, BitmapSource), Actual_frame.Thumbnail, bmdata, Actual_frame.ColorContexts))
                        Case TypSouboruEnum.PNG
                            pngEnc.Frames.Add(BitmapFrame.Create(CType(Actual_frame, BitmapSource), Actual_frame.Thumbnail, bmdata, Actual_frame.ColorContexts))
                    End Select
                    For Each zmena As PopisZmen In SeznamZmen
                        Try
                            My.Application.DoEvents()
                            ' Change names carry a class prefix while MData keys do not:
                            ' "EXIF.Image.Make" becomes "Image.Make". An unread tag casts Nothing
                            ' to an empty MD_row, so its Xpath is Nothing and its old value is
                            ' Nothing.
                            actmdr = CType(posMData(BezClass(zmena.Nazev)), MD_row)
                            QueryTemp = actmdr.Xpath

                            If QueryTemp Is Nothing Then
                                ' Tags that were not read get their path rebuilt from the
                                ' definitions, so a new tag can be added to the file.
                                QueryTemp = Me.GetQueryByTagName(zmena.Nazev, Me.myFilename)
                            End If
                            'QueryTemp tohle je zasadní bez toho se nic nezkopíruje
                            If Not QueryTemp Is Nothing And Not QueryTemp = "" Then
                                zaznam = New Log
                                ' The old value comes from the file as read. The new value and the
                                ' advanced feature come from the change.
                                pz = New PopisZmen(zmena.Tag, zmena.Nazev, zmena.Type, actmdr.Value, zmena.NovaHodnota, zmena.AdvancedFeature)
                                ' A Nothing result means the tag is removed rather than set. A
                                ' failed conversion throws and is logged as an error below.
                                Odd = FormatujHodnotuProZapis(Me.myFilename, pz, posMData)
                                If Odd Is Nothing Then
                                    bmdata.RemoveQuery(QueryTemp)
                                Else
                                    bmdata.SetQuery(QueryTemp, Odd)
                                End If

                                zaznam.ikona = log_ikona.OK
                                zaznam.vysledek = "OK"
                                zaznam.operace = zmena.Nazev
                                zaznam.isSaveAction = False
                                Me.mLogList.Add(zaznam)
                            Else
                                zaznam.ikona = log_ikona.Varovani
                                zaznam.vysledek = Me.MDxml.Get_MessagesByID(175, "")
                                zaznam.operace = zmena.Nazev
                                zaznam.isSaveAction = False
                                Me.mLogList.Add(zaznam)
                            End If
                        Catch ex As Exception
                            zaznam.ikona = log_ikona.Chyba
                            zaznam.vysledek = "Error"
                            zaznam.operace = zmena.Nazev
                            zaznam.isSaveAction = False
                            Me.mLogList.Add(zaznam)
                        End Try
                    Next
                End If
            Next
            ' zapsat do temp, prepnout, prepsat


            Try
                ' The encoded result goes to the temp file first; the target is touched only after
                ' Save succeeds.
                SaveStream = New FileStream(tempfile, FileMode.Create, FileAccess.ReadWrite)
                SaveStream.Seek(0, SeekOrigin.Begin)

                Select Case GetFileType
                    Case TypSouboruEnum.JPEG
                        jpegEnc.Save(SaveStream)
                    Case TypSouboruEnum.TIFF
                        tiffEnc.Save(SaveStream)
                    Case TypSouboruEnum.PNG
                        pngEnc.Save(SaveStream)
                End Select
                ' The source must be closed before UlozitSoubor copies over it.
                myStream.Close()
                SaveStream.Close()
                ' SaveAs permanently redirects this instance to the new name, including later
                ' saves and GetFileType. The file time still comes from the file read here.
                Dim Zdroj As String = Me.myFilename
                If Not SaveAs = "" Then
                    Me.myFilename = SaveAs
                End If
                zaznam = New Log
                zaznam = UlozitSoubor(tempfile, Me.myFilename, Zdroj, MEcmd, DestinationPath)
                Me.mLogList.Add(zaznam)
            Catch ex As Exception
                zaznam = New Log
                zaznam.operace = Me.MDxml.Get_MessagesByID(64, "")
                zaznam.ikona = log_ikona.Varovani
                zaznam.isSaveAction = True
                zaznam.vysledek = String.Format(Me.MDxml.Get_MessagesByID(30, ""), ex.Message)
                Me.mLogList.Add(zaznam)
            End Try
        Catch ex As Exception
            zaznam.operace = "?"
            zaznam.ikona = log_ikona.Varovani
            zaznam.vysledek = String.Format(Me.MDxml.Get_MessagesByID(174, ""), ex.Message)
            Me.mLogList.Add(zaznam)
        Finally
            myStream.Close()
            If SaveStream IsNot Nothing Then SaveStream.Close()
        End Try
        Return Me.LogList
    End Function

    ''' <summary>
    ''' Splits "Class.Name" at the first dot, finds the definition row, and fills that row's
    ''' template for the file's extension, replacing "#" with TagName and "%" with Tag. Returns
    ''' Nothing when no row exists, or when the extension matches no case, since Replace then
    ''' throws. As a side effect it leaves MDxml_dr set to the found row.
    ''' </summary>
    Public Function GetQueryByTagName(ByVal TagNameWithClass As String _
                                      , ByVal FileName As String) As String
        Dim vystup As String = Nothing
        Dim ext As String = ""
        Dim PismenaVelka As String = ""
        Dim PismenaMala As String = ""
        Dim tempstring As String = ""


        Try
            ext = Path.GetExtension(FileName).Trim.ToLower
            Me.MDxml_dr = GetDataByName(GetClassAndTagName(TagNameWithClass))

            If MDxml_dr IsNot Nothing Then
                Select Case ext
                    Case ".jpg", ".jpeg" '//Jpg
                        vystup = Me.MDxml_dr.TagQueryJPG
                    Case ".tif", ".tiff" '//Tiff
                        vystup = Me.MDxml_dr.TagQueryTIFF
                    Case ".png"
                        vystup = Me.MDxml_dr.TagQueryPNG
                End Select
                vystup = vystup.Replace("#", Me.MDxml_dr.TagName)
                vystup = vystup.Replace("%", Me.MDxml_dr.Tag)
            End If
        Catch ex As Exception
        End Try
        Return vystup
    End Function
    ''' <summary>
    ''' Vraci vstup bez prefixu tagclass.
    ''' </summary>
    Public Shared Function BezClass(ByVal S As String) As String
        Dim pomstr As String = S
        Dim pozice As Integer = 0
        Try
            pozice = S.IndexOf("."c)
            pomstr = S.Substring(pozice + 1)
        Catch ex As Exception
        End Try
        Return pomstr
    End Function
    ''' <summary>
    ''' Vraci string rozdeleny na tagclass, na tagname. Podle predaneho formatu Tagclass.TagName
    ''' </summary>
    Public Shared Function GetClassAndTagName(ByVal S As String) As FullTag
        Dim ft As New FullTag
        Dim pos As Integer = 0
        Try
            pos = S.IndexOf("."c)
            ft.TagClass = S.Substring(0, pos)
            ft.TagName = S.Substring(pos + 1)
        Catch ex As Exception
        End Try
        Return ft
    End Function

    ''' <summary>
    ''' Reads the temp file back with a new Metadata instance, sets its write time according to
    ''' FDO_date_mode, and copies it to its final place. Output mode 0 with no DestPath overwrites
    ''' the original (after an optional backup). Mode 1 writes to FDO_output_path under the original
    ''' file name. A DestPath overrides both. The temp file is then deleted. Returns one log entry
    ''' marked as a save action.
    ''' </summary>
    Private Function UlozitSoubor(ByVal NewFileName As String _
                                  , ByVal OriginalFilename As String _
                                  , ByVal SourceFilename As String _
                                  , ByVal MEcmd As Boolean _
                                  , Optional ByVal DestPath As String = "") As Log
        Dim zaznam As Metadata.Log = New Metadata.Log
        Dim m As New Metadata(NewFileName)
        Dim MData As New Hashtable
        Dim OutputFolder As String
        Dim DateTimeOriginal As Date
        Dim DTOstring As String
        Try

            ' Taken before ReadAllMetadata; this works because that call refills this same table.
            MData = m.y
            zaznam.operace = Me.MDxml.Get_MessagesByID(64, "")
            zaznam.isSaveAction = True
            m.ReadAllMetadata()
            ' With mode 0 the temp file gets the source's write time, and File.Copy keeps the
            ' source's last write time on Windows, so the written file keeps its old date.
            If My.Settings.FDO_date_mode = 0 Then
                System.IO.File.SetLastWriteTime(NewFileName, System.IO.File.GetLastWriteTime(SourceFilename))
            End If

            If My.Settings.FDO_date_mode = 2 Then 'vysledny soubor zmena na datum podle existuje
                Dim MDdatetag As String = My.Settings.FDO_date_option_tag
                ' The tag named in the setting is looked up in the re-read values. If the tag is
                ' missing, CStr gives "", the Date conversion throws, and the source file's write
                ' time is used instead.
                DTOstring = CStr(CType(MData(MDdatetag), MD_row).Value)
                DateTimeOriginal = System.IO.File.GetLastWriteTime(SourceFilename)
                Try
                    DateTimeOriginal = CType(DTOstring, Date)
                Catch ex As Exception
                End Try

                ' Resolution of problems with DST
                If TimeZone.CurrentTimeZone.IsDaylightSavingTime(DateTimeOriginal) Then
                    DateTimeOriginal = DateTimeOriginal.Add(TimeZone.CurrentTimeZone.GetDaylightChanges(DateTimeOriginal.Year).Delta)
                End If

                Try
                    System.IO.File.SetLastWriteTime(NewFileName, DateTimeOriginal)
                Catch ex As Exception
                    zaznam.vysledek = "cannot set filetime"
                    zaznam.ikona = log_ikona.Varovani
                End Try

            End If

            OutputFolder = My.Settings.FDO_output_path
            If DestPath = "" And My.Settings.FDO_output_mode = 0 Then
                ' A backup is made only when overwriting in place and not when MEcmd is set. If
                ' the backup fails, the exception ends the save and the original is left
                ' unchanged.
                If My.Settings.FDO_do_backup And My.Settings.FDO_output_mode = 0 And MEcmd = False Then
                    VytvoritZalohu(OriginalFilename)
                End If
                File.Copy(NewFileName, OriginalFilename, True)
            ElseIf DestPath = "" And My.Settings.FDO_output_mode = 1 Then
                File.Copy(NewFileName, System.IO.Path.Combine(OutputFolder, Path.GetFileName(OriginalFilename)), True)
            ElseIf Not DestPath = "" Then
                File.Copy(NewFileName, System.IO.Path.Combine(DestPath, Path.GetFileName(OriginalFilename)), True)
            End If
            ' With DestPath empty and an output mode other than 0 or 1, no copy is made, but the
            ' temp file is still deleted.
            File.Delete(NewFileName)
            ' VB compares a Nothing string as equal to "", so this is true unless the file-time
            ' warning was set.
            If zaznam.vysledek = "" Then
                zaznam.ikona = log_ikona.OK
                zaznam.vysledek = "OK"
            End If

        Catch ex As Exception
            zaznam.ikona = log_ikona.Chyba
            zaznam.vysledek = ex.Message
        End Try
        Return zaznam
    End Function

    ''' <summary>
    ''' The backup sits next to the original as name + message 24 + "_" + yyyyMMddHHmmss +
    ''' extension, so "a.jpg" gets the suffix and timestamp before ".jpg". A copy failure is
    ''' rethrown to UlozitSoubor.
    ''' </summary>
    Private Sub VytvoritZalohu(ByVal OriginalFilename As String)
        Dim vystup As String = ""

        Dim mername As String = OriginalFilename
        Dim filename As String = ""
        filename = System.IO.Path.GetDirectoryName(mername) & "\"
        filename &= System.IO.Path.GetFileNameWithoutExtension(mername)
        filename &= Me.MDxml.Get_MessagesByID(24, "") & "_" & Now.ToString("yyyyMMddHHmmss")
        filename &= System.IO.Path.GetExtension(mername)
        Try
            File.Copy(mername, filename, True)
        Catch ex As Exception
            Throw
        End Try
        filename = ""
        mername = ""
        If vystup <> "" Then
            MsgBox(vystup, MsgBoxStyle.Exclamation, Me.MDxml.Get_MessagesByID(30, ""))
        End If
    End Sub

    ''' <summary>
    ''' Produces the object passed to SetQuery, or Nothing to remove the tag. Date and Time values
    ''' are formatted with the TagTypeFormat of the definition found by tag number. UCS2 text
    ''' becomes bytes with a terminator, so an empty or Nothing value writes two zero bytes instead
    ''' of removing the tag. Other types are written as given. When an advanced feature is set, its
    ''' value comes from ProcessAFValue instead. Exceptions are rethrown to the caller's per-change
    ''' handler.
    ''' </summary>
    Private Function FormatujHodnotuProZapis(ByVal Filename As String, ByVal Z As PopisZmen, ByVal MData As Hashtable) As Object
        Dim ef As String
        Dim retval As Object = Nothing

        ef = ""
        Try
            ef = Me.GetDataByTag(Z.Tag).TagTypeFormat

            Select Case Z.Type
                Case T_Date, T_Time
                    If Not Z.AdvancedFeature Is Nothing Then
                        Return CDate(ProcessAFValue(Z, Filename, MData)).ToString(ef)
                    Else
                        If Z.NovaHodnota Is Nothing Then
                            Return Nothing
                        Else
                            Return CDate(Z.NovaHodnota).ToString(ef)
                        End If

                    End If
                Case T_UCS2, T_UCS2Multi
                    Return GetUCS2ByteArray(CStr(Z.NovaHodnota))
                Case Else
                    If Not Z.AdvancedFeature Is Nothing Then
                        Return ProcessAFValue(Z, Filename, MData)
                    Else
                        Return Z.NovaHodnota
                    End If
            End Select

        Catch ex As Exception
            Throw
        End Try

        Return retval
    End Function
    ''' <summary>
    ''' Vrací vloženou miniaturu, v případě její nepřítomnosti nebo při HQ
    ''' vytvoří zmenšený obrázek ze souboru v požadovaném rozměru.
    ''' </summary>
    ''' <param name="FileName">Vstupní soubor</param>
    ''' <returns>Instance Image</returns>
    Public Shared Function GetThumnailImage(ByVal FileName As String _
                                           , ByVal HQ As Boolean _
                                           , Optional ByVal RequestedWidth As Integer = 300 _
                                           , Optional ByVal RequestedHeight As Integer = 200) As Image
        Dim md1 As BitmapMetadata = Nothing
        Dim md2 As BitmapMetadata = Nothing
        Dim v As Object = Nothing
        Dim fs As FileStream = Nothing
        Dim obrazek As Bitmap = Nothing
        Dim im2 As Image = Nothing
        Dim query As String = ""
        Dim vysledek() As Byte = Nothing
        Dim bp As System.IO.MemoryStream = Nothing
        Dim sirka As Integer = 0
        Dim vyska As Integer = 0
        Dim obr2 As Bitmap = Nothing
        Dim gr2 As Graphics = Nothing
        Try

            ' Unless HQ is set, the embedded thumbnail is tried first. PNG has no thumbnail query,
            ' so it always falls through to scaling.
            If Not HQ Then
                fs = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                md1 = Metadata.GetMetadata(fs)

                Select Case IO.Path.GetExtension(FileName).ToLower
                    Case ".jpg", ".jpeg"
                        v = md1.GetQuery(Metadata.Q_IFD1_JPG)
                    Case ".tiff", ".tif"
                        v = md1.GetQuery(Metadata.Q_IFD1_TIFF)
                End Select
            End If
            ' Scales the full image to fit by its longer side. At the default 300×200, a 4000×3000
            ' image gives 300×225 and a 3000×4000 image gives 150×200.
            If v Is Nothing Or HQ Then
                obrazek = CType(Bitmap.FromFile(FileName), Bitmap)
                If obrazek.Width > obrazek.Height Then
                    sirka = RequestedWidth
                    vyska = CType(obrazek.Height * RequestedWidth / obrazek.Width, Integer)
                Else
                    sirka = CType(obrazek.Width * RequestedHeight / obrazek.Height, Integer)
                    vyska = RequestedHeight
                End If

                obr2 = New Bitmap(sirka, vyska)
                gr2 = System.Drawing.Graphics.FromImage(obr2)
                gr2.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                gr2.DrawImage(obrazek, 0, 0, sirka - 1, vyska - 1)
                obrazek.Dispose()
                obrazek = obr2
            Else
                vysledek = CType(v, BitmapMetadataBlob).GetBlobValue()
                ' The MemoryStream is left open because a GDI+ Bitmap built from a stream needs
                ' that stream for its lifetime.
                bp = New System.IO.MemoryStream(vysledek)
                obrazek = CType(Bitmap.FromStream(bp), Bitmap)
            End If


        Catch ex As Exception

        Finally
            ' On any error the result is whatever obrazek held, usually Nothing.
            If fs IsNot Nothing Then fs.Close()
            If gr2 IsNot Nothing Then gr2.Dispose()
        End Try


        Return obrazek

    End Function
    ''' <summary>
    ''' One line per log entry: operation, a tab, the result. With errorsOnly, every entry whose
    ''' result is not exactly "OK" is kept, warnings included.
    ''' </summary>
    Public Function GetLogText(ByVal errorsOnly As Boolean) As String
        Dim retval As String = ""
        Dim zaznam As Metadata.Log
        Try
            For Each zaznam In Me.LogList
                If errorsOnly And Not zaznam.vysledek = "OK" Then
                    retval &= String.Format("{1}{0}{2}{3}", vbTab, zaznam.operace, zaznam.vysledek, vbCrLf)
                ElseIf Not errorsOnly Then
                    retval &= String.Format("{1}{0}{2}{3}", vbTab, zaznam.operace, zaznam.vysledek, vbCrLf)
                End If

            Next
        Catch ex As Exception

        End Try
        Return retval
    End Function

    'Enums
    Public Enum TypSouboruEnum
        JPEG
        TIFF
        PNG
    End Enum
    ''' <summary>
    ''' ReadAllEXIFbased handles only EXIF, IFD0 and GPSinfo; the other classes are read by their
    ''' own methods.
    ''' </summary>
    Public Enum Metadata_Class
        IPTC = 1
        EXIF = 2
        IFD0 = 3
        GPSinfo = 4
        XMP = 5
        tEXt = 6
    End Enum
    Public Enum log_ikona
        Obrazek
        OK
        Varovani
        Chyba
        TagsCold
        TagsHot
        Disketa
    End Enum


    'Structures
    Public Structure MD_row
        Public ID As Integer
        Public TagClass As String
        Public Tag As String
        Public Name As String
        Public IFD As String
        Public Type As String
        Public TypeFormat As String
        Public Description As String
        ''' <summary>
        ''' Value is the read result from GetQuery, except that Date-typed tags hold a parsed Date
        ''' and blobs hold their bytes. ValueNew holds a pending edit, which GetStringValue shows in
        ''' place of Value.
        ''' </summary>
        Public Value As Object
        Public ValueNew As Object
        Public AdvancedFeatures As String
        Public Xpath As String
        Public GroupName As String
        Public EditControl As String
        ''' <summary>
        ''' Only the fields that PopisZmen carries are filled; ID, Xpath, class and format stay at
        ''' their defaults.
        ''' </summary>
        Public Shared Function GetFromPopisZmen(ByVal PZ As PopisZmen) As MD_row
            Dim mdr As MD_row = New MD_row
            Try
                mdr.AdvancedFeatures = PZ.AdvancedFeature
                mdr.Name = PZ.Nazev
                mdr.Tag = PZ.Tag
                mdr.Type = PZ.Type
                mdr.Value = PZ.StaraHodnota
                mdr.ValueNew = PZ.NovaHodnota
            Catch ex As Exception

            End Try
            Return mdr
        End Function
    End Structure

    Public Structure Rational
        ''' <summary>
        ''' The packed 64-bit form used throughout holds the numerator in the low four bytes and the
        ''' denominator in the high four.
        ''' </summary>
        Public Numerator As Integer
        Public Denominator As Integer
        Public Function ToString(Optional ByVal Delimiter As String = "/") As String
            Return String.Format("{0}/{1}", Numerator, Denominator)
        End Function
    End Structure

    Public Structure FullTag
        Public TagClass As String
        Public TagName As String
    End Structure
    Public Structure GPS
        Public GPSLatitudeRef As String
        Public GPSLongitudeRef As String
        ''' <summary>
        ''' Unsigned decimal degrees; the hemisphere is in the Ref strings as read from the file.
        ''' </summary>
        Public GPSLatitude As Double
        Public GPSLongitude As Double
        Public GPSAltitude As Double
        Public GPSAltitudeRef As String
    End Structure
    Public Structure Log
        Public ikona As log_ikona
        Public operace As String
        Public vysledek As String
        ''' <summary>
        ''' True for the final file-save entry, false for the per-tag entries.
        ''' </summary>
        Public isSaveAction As Boolean
    End Structure
    ''' <summary>
    ''' 8-byte comment headers: GetCommentArray prefixes one of them to the encoded text, and
    ''' getCommentString matches them to choose the decoding.
    ''' </summary>
    Private Shared Ascii_kod() As Byte = New Byte(7) {&H41, &H53, &H43, &H49, &H49, &H0, &H0, &H0}
    Private Shared Unicode_kod() As Byte = New Byte(7) {&H55, &H4E, &H49, &H43, &H4F, &H44, &H45, &H0}

    ''' <summary>
    ''' Message lookup object; MDxml_dt holds the tag definitions, and MDxml_dr is a row cursor
    ''' reused by the readers and GetQueryByTagName.
    ''' </summary>
    Private MDxml As MDXMLclass = Nothing
    Private MDxml_dt As MDXMLclass.metadataDataTable = Nothing
    Private MDxml_dr As MDXMLclass.metadataRow = Nothing


    'private deklarace

    Dim myStream As FileStream = Nothing

    ''' <summary>
    ''' Set by OpenStream and Nothing after a failed open. It is read only while myStream is open in
    ''' ReadAllMetadata.
    ''' </summary>
    Dim bmMetadata As BitmapMetadata = Nothing
    Dim md_rec As New MD_row

    ''' <summary>
    ''' Decides the file type and the save target, and is replaced by SaveAs in ZapsatBezRekomprese.
    ''' </summary>
    Dim myFilename As String = ""

End Class
