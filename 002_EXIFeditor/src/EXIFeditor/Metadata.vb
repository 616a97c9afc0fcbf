' Reads image metadata from JPEG, TIFF and PNG files through WPF bitmap decoders into a table of
' MD_row records, converts raw values to and from display text, and writes edited values back
' through a re-encoded temporary file. A tag definition table of MDXMLclass rows drives the work:
' each row's class, IFD, tag number and name select a query path, and its type decides how the
' value is parsed and shown. ReadAllMetadata has to run before the instance properties and
' ZapsatBezRekomprese, because they look up MData and the Xpath stored in each row. A save builds
' the new file under a temp path, and then UlozitSoubor sets its file time, makes an optional
' backup and copies it over the original or into an output folder. The shared conversion helpers
' pack each rational into one 64-bit value, with the numerator in the first four bytes and the
' denominator in the next four.
Imports System.Text
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Shapes

Namespace EXIFeditor
Public Class Metadata
    ''' <summary>
    ''' Read results keyed by TagName without the class prefix (for example Photo.FNumber); each
    ''' value is a boxed MD_row. ReadAllMetadata clears and refills it, and g hands out this same
    ''' table object, so a caller holding it sees later reloads.
    ''' </summary>
    Private MData As New System.Collections.Hashtable
    ''' <summary>
    ''' Padding in bytes requested for the IFD, Exif and XMP blocks of each saved JPEG frame.
    ''' </summary>
    Private Const MetadataPaddingSize As UInt32 = 2048
    ''' <summary>
    ''' Chosen from the file extension by GetFileType; saving uses it to pick both the decoder and
    ''' the matching encoder.
    ''' </summary>
    Public Enum TypSouboruEnum
        JPEG
        TIFF
        PNG
    End Enum
    ''' <summary>
    ''' ReadAllEXIFbased accepts EXIF, IFD0 and GPSinfo, which choose its TagIFD filter and query
    ''' template; the other members name the remaining classes.
    ''' </summary>
    Public Enum Metadata_Class
        IPTC = 1
        EXIF = 2
        IFD0 = 3
        GPSinfo = 4
        XMP = 5
        tEXt = 6
    End Enum

    ''' <summary>
    ''' MData keys for the GPS fields; they are the same strings as the EXIF_GPS constants further
    ''' down.
    ''' </summary>
    Public Const GPSAlt = "GPSInfo.GPSAltitude"       'XMP.GPS.Altitude
    Public Const GPSAltRef = "GPSInfo.GPSAltitudeRef"     'XMP.GPS.Altitude
    Public Const GPSLat = "GPSInfo.GPSLatitude"       'XMP.GPS.Latitude
    Public Const GPSLatRef = "GPSInfo.GPSLatitudeRef"      'XMP.GPS.Latitude
    Public Const GPSLong = "GPSInfo.GPSLongitude"      'XMP.GPS.Longitude
    Public Const GPSLongRef = "GPSInfo.GPSLongitudeRef"    'XMP.GPS.Longitude

#Region "Query for XPath"
    '/app13/irb/8bimiptc/iptc/Iptc4xmpCore:CreatorContactInfo.Iptc4xmpCore:CiEmailWork
    Public Const Q_IPTC_JPG = "/app13/irb/8bimiptc/iptc/"
    ''' <summary>
    ''' Query templates for BitmapMetadata.GetQuery. IPTC, XMP and tEXt paths take the tag name,
    ''' appended or in place of #, while the EXIF and GPS templates take the tag number in place of
    ''' #, so tag 271 in IFD0 of a JPEG becomes /app1/ifd/{ushort=271}. JPEG paths sit under the
    ''' app1 or app13 segments, TIFF paths under the root ifd.
    ''' </summary>
    Public Const Q_IPTC_TIFF = "/ifd/iptc/"
    Public Const Q_EXIF_IFD0_JPG = "/app1/ifd/{ushort=#}"
    Public Const Q_EXIF_Photo_JPG = "/app1/ifd/exif/subifd:{ushort=#}"
    Public Const Q_EXIF_GPS_JPG = "/app1/ifd/gps/subifd:{ulong=#}"
    Public Const Q_EXIF_Image_TIFF = "/ifd/{ushort=#}"
    Public Const Q_EXIF_Photo_TIFF = "/ifd/exif/subifd:{ushort=#}"
    Public Const Q_EXIF_GPS_TIFF = "/ifd/gps/subifd:{ulong=#}"
    ''' <summary>
    ''' Embedded thumbnail locations read by GetThumnailImage; no PNG location is defined.
    ''' </summary>
    Public Const Q_IFD1_JPG = "/app1/{ushort=1}/"
    Public Const Q_IFD1_TIFF = "/ifd/{ushort=330}/"
    Public Const Q_XMP_JPG = "/xmp/#"
    Public Const Q_XMP_TIFF = "/ifd/xmp/#"
    Public Const Q_tEXt_PNG = "/tEXt/#"
#End Region

#Region "Seznam typů zapisovaných metadat"
    ''' <summary>
    ''' Type names compared with the definition row's TagType. GetStringValue matches them
    ''' case-insensitively, while the readers compare T_Date with exact case.
    ''' </summary>
    Public Shared T_Byte As String = "Byte"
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
#End Region

#Region "Constant fields for Exif badge"
    ''' <summary>
    ''' MData keys used by the badge helpers and the EXIF properties of this class.
    ''' </summary>
    Public Const EXIF_MakeName = "Image.Make"
    Public Const EXIF_ModelName = "Image.Model"
    Public Const EXIF_DateTime = "Image.DateTime"
    Public Const EXIF_FnumberName = "Photo.FNumber"
    Public Const EXIF_ExposureTimeName = "Photo.ExposureTime"

    ' GPS Badge 
    Public Const EXIF_GPSLatitudeRef = "GPSInfo.GPSLatitudeRef"
    Public Const EXIF_GPSLatitude = "GPSInfo.GPSLatitude"
    Public Const EXIF_GPSLongitudeRef = "GPSInfo.GPSLongitudeRef"
    Public Const EXIF_GPSLongitude = "GPSInfo.GPSLongitude"
    Public Const EXIF_GPSAltitudeRef = "GPSInfo.GPSAltitudeRef"
    Public Const EXIF_GPSAltitude = "GPSInfo.GPSAltitude"
#End Region

    ''' <summary>
    ''' Returns the live MData table, not a copy; UlozitSoubor reads the tags of a second instance
    ''' through it.
    ''' </summary>
    Public ReadOnly Property g() As System.Collections.Hashtable
        Get
            Return MData
        End Get
    End Property
    ''' <summary>
    ''' Default property. A missing tag yields Nothing, which is what a Hashtable returns for an
    ''' absent key; a present tag yields the whole boxed MD_row, not only its value.
    ''' </summary>
    Default Public ReadOnly Property GetValue(ByVal TagName As String) As Object
        Get
            Return MData.Item(TagName)
        End Get
    End Property

    ''' <summary>
    ''' Empty string when Image.Make was not read or has no value, through GetEXIFMake.
    ''' </summary>
    Public ReadOnly Property EXIFMake() As String
        Get
            Return GetEXIFMake(MData)
        End Get
    End Property

    Public ReadOnly Property EXIFModel() As String
        Get
            Return GetEXIFModel(MData)
        End Get
    End Property

    ''' <summary>
    ''' When the definition types this tag as Date, Value already holds a DateTime parsed by
    ''' getDateValue during reading, so CDate only unboxes it.
    ''' </summary>
    Public ReadOnly Property EXIFDateTime() As Date
        Get
            Dim xTMD As Metadata.MD_row = MData.Item(EXIF_DateTime)
            Return CDate(xTMD.Value)
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 unless both latitude and longitude rows exist. The number carries no sign; the
    ''' hemisphere is in EXIF_GPS_LatitudeRef.
    ''' </summary>
    Public ReadOnly Property EXIF_GPS_Latitude() As Double
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLatitude
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property EXIF_GPS_Longitude() As Double
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLongitude
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless both coordinate rows exist; otherwise the Ref tag's value goes through CStr.
    ''' </summary>
    Public ReadOnly Property EXIF_GPS_LatitudeRef() As String
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLatitudeRef
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property EXIF_GPS_LongitudeRef() As String
        Get
            If ContainsGPS(MData) Then
                Return GPSinfo(MData).GPSLongitudeRef
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Decided by myFilename's extension, not by the file content. Any other extension counts as
    ''' JPEG, so ZapsatBezRekomprese would open such a file with the JPEG decoder.
    ''' </summary>
    Public ReadOnly Property GetFileType() As TypSouboruEnum
        Get
            Dim S = System.IO.Path.GetExtension(myFilename).ToLower
            Select Case S
                Case ".jpg", ".jpeg"
                    Return TypSouboruEnum.JPEG
                Case ".tif", ".tiff"
                    Return TypSouboruEnum.TIFF
                Case ".png"
                    Return TypSouboruEnum.PNG
                Case Else
                    Return TypSouboruEnum.JPEG
            End Select
        End Get
    End Property

#Region "struktury"
    ''' <summary>
    ''' One entry in the result list of ZapsatBezRekomprese: operation name, outcome text and icon.
    ''' isSaveAction is set on the entry that reports the final file save.
    ''' </summary>
    Public Structure Log
        Dim ikona As log_ikona
        Dim operace As String
        Dim vysledek As String
        Dim isSaveAction As Boolean
    End Structure
    Public Enum log_ikona
        Obrazek = 0
        OK = 1
        Varovani = 2
        Chyba = 3
        TagsCold = 4
        TagsHot = 5
        Disketa = 6
    End Enum
    ''' <summary>
    ''' One read tag: the definition fields plus Value as read and ValueNew as edited. Xpath keeps
    ''' the exact query used when reading, including any XMP sub-path, so saving writes back to the
    ''' same place.
    ''' </summary>
    Public Structure MD_row
        Dim TagClass As String
        Dim Tag As String
        Dim Name As String
        Dim IFD As String
        Dim Type As String
        Dim TypeFormat As String
        Dim Description As String
        Dim Value As Object
        Dim ValueNew As Object
        Dim AdvancedFeatures As String
        Dim Xpath As String

        ''' <summary>
        ''' Copies only the six fields a PopisZmen carries. TagClass, IFD, TypeFormat, Description
        ''' and Xpath stay Nothing, and any exception leaves the fields set so far.
        ''' </summary>
        Public Shared Function GetFromPopisZmen(ByVal PZ As PopisZmen) As MD_row
            Dim MdRec As New MD_row
            Try
                With MdRec
                    .AdvancedFeatures = PZ.AdvancedFeature
                    .Name = PZ.Nazev
                    .Tag = PZ.Tag
                    .Type = PZ.Type
                    .Value = PZ.StaraHodnota
                    .ValueNew = PZ.NovaHodnota
                End With
            Catch ex As Exception
            End Try
            Return MdRec
        End Function
    End Structure
    ''' <summary>
    ''' A rational as two signed 32-bit halves; ToString gives Numerator/Denominator, for example
    ''' 28/10.
    ''' </summary>
    Public Structure Rational
        Dim Numerator As Integer
        Dim Denominator As Integer

        Public Function ToString(Optional ByVal Delimiter As String = "/") As String
            Return String.Format("{0}/{1}", Me.Numerator, Me.Denominator)
        End Function
    End Structure
    ''' <summary>
    ''' GPS position decoded by GPSinfo: coordinates as unsigned decimal degrees, with the
    ''' hemisphere letters and the altitude reference kept as separate strings.
    ''' </summary>
    Public Structure GPS
        Dim GPSLatitudeRef As String
        Dim GPSLongitudeRef As String
        Dim GPSLatitude As Double
        Dim GPSLongitude As Double
        Dim GPSAltitude As Double
        Dim GPSAltitudeRef As String
    End Structure
    ''' <summary>
    ''' Class and name split from a string such as EXIF.Photo.FNumber by GetClassAndTagName.
    ''' </summary>
    Public Structure FullTag
        Dim TagClass As String
        Dim TagName As String
    End Structure
#End Region

#Region "Privátní proměnné"
    Private Const ThumbnailWidth As Integer = 160
    Private Const ThumbnailHeight As Integer = 120

    ''' <summary>
    ''' Tag definitions. MDxml also supplies the log's message texts by ID, and MDxml_dt is the
    ''' table that all lookups query.
    ''' </summary>
    Private MDxml As MDXMLclass = Nothing
    Private MDxml_dt As MDXMLclass.metadataDataTable = Nothing
    ''' <summary>
    ''' Scratch row shared by the read loops and GetQueryByTagName, each of which overwrites it on
    ''' every use; it carries nothing from one call to the next.
    ''' </summary>
    Private MDxml_dr As MDXMLclass.metadataRow = Nothing

    ''' <summary>
    ''' Opened by OpenStream and closed at the end of ReadAllMetadata, after every reader has
    ''' queried bmMetadata.
    ''' </summary>
    Private myStream As System.IO.FileStream = Nothing
    Private bmMetadata As BitmapMetadata = Nothing
    Private md_rec As MD_row = Nothing
    Private myFilename As String = ""
    ''' <summary>
    ''' Eight-byte encoding headers at the start of a user comment value: getCommentString compares
    ''' against them and GetCommentArray puts one of them first.
    ''' </summary>
    Private Shared Ascii_kod() As Byte = {&H41, &H53, &H43, &H49, &H49, &H0, &H0, &H0} '"ASCII\0\0\0"
    Private Shared Unicode_kod() As Byte = {&H55, &H4E, &H49, &H43, &H4F, &H44, &H45, &H0} '"UNICODE\x000"
#End Region

    ''' <summary>
    ''' Loads the definition data itself; the other constructor shares a table that is already
    ''' loaded.
    ''' </summary>
    Public Sub New(ByVal JmenoSouboru As String)
        myFilename = JmenoSouboru
        'nacteni XML definic
        MDxml = New MDXMLclass()
        MDxml.LoadData()
        'načtení tabulky z databáze
        MDxml_dt = MDxml.GetMetadataDatatable
    End Sub

    ''' <summary>
    ''' Skips LoadData and keeps the caller's table object, so every instance built this way queries
    ''' that same table.
    ''' </summary>
    Public Sub New(ByVal JmenoSouboru As String, ByRef MDXML_metadata_datatable As MDXMLclass.metadataDataTable)
        myFilename = JmenoSouboru
        'nacteni XML definic
        MDxml = New MDXMLclass()
        'načtení instance tabulky z databáze
        MDxml_dt = MDXML_metadata_datatable
    End Sub

    ''' <summary>
    ''' The readers run in a fixed order (EXIF, IFD0, GPS, IPTC, XMP, tEXt). MData.Add throws on a
    ''' key already present and each reader swallows that, so when two definition rows share a
    ''' TagName the one read first keeps the key. If the file cannot be opened, MData keeps its
    ''' previous content.
    ''' </summary>
    Public Sub ReadAllMetadata()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' nacteni souboru, definicca frame a metadat
        OpenStream(myFilename)
        If bmMetadata Is Nothing Then Exit Sub
        MData.Clear()

        ReadAllEXIFbased(Metadata_Class.EXIF)
        ReadAllEXIFbased(Metadata_Class.IFD0)
        ReadAllEXIFbased(Metadata_Class.GPSinfo)
        ReadAllIPTC()
        ReadAllXMP()
        ReadAlltEXt()

        ' Closed only after all six readers, because each of them queries bmMetadata, which came
        ' from this stream.
        myStream.Close()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Any failure here (missing or locked file, unlisted extension, unreadable image) leaves
    ''' bmMetadata Nothing, and ReadAllMetadata stops on that.
    ''' </summary>
    Private Sub OpenStream(ByVal Filename As String)
        Try
            myStream = New System.IO.FileStream( _
                 Filename, _
                 System.IO.FileMode.Open, _
                 System.IO.FileAccess.Read, _
                 System.IO.FileShare.Read)

            bmMetadata = GetMetadata(myStream)
        Catch ex As Exception
            If Not myStream Is Nothing Then myStream.Close()
            bmMetadata = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' For each IPTC definition, queries the format's IPTC prefix plus the TagName and records only
    ''' tags that return a value. A query that throws skips that one tag.
    ''' </summary>
    Private Sub ReadAllIPTC()
        Dim S As String = ""
        Dim value As Object = Nothing

        ' DataTable.Select filter expression over the definition table; an empty result reads
        ' nothing.
        Dim xPath_filter As String = "TagClass='IPTC'"
        Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(xPath_filter)

        For i As Integer = 0 To searchRows.Length - 1
            MDxml_dr = searchRows(i)
            My.Application.DoEvents()
            Select Case bmMetadata.Format.ToLower.Trim
                Case "jpg", "jpeg"
                    S = Q_IPTC_JPG
                Case "tif", "tiff"
                    S = Q_IPTC_TIFF
                Case "png"
                    S = Q_tEXt_PNG
            End Select
            S &= MDxml_dr.TagName
            Try
                value = bmMetadata.GetQuery(S)
                If Not (value Is Nothing) Then
                    md_rec = New MD_row
                    md_rec.TagClass = MDxml_dr.TagClass
                    md_rec.Tag = MDxml_dr.Tag
                    md_rec.Name = MDxml_dr.TagName
                    md_rec.IFD = MDxml_dr.TagIFD
                    md_rec.Type = MDxml_dr.TagType
                    md_rec.TypeFormat = MDxml_dr.TagTypeFormat
                    md_rec.Xpath = S
                    ' âtení data
                    If md_rec.Type.Equals(T_Date) Then
                        ' Date-typed values are parsed with the row's TypeFormat; a value that
                        ' does not match becomes the default DateTime instead of an error.
                        md_rec.Value = getDateValue(value, md_rec.TypeFormat)
                    Else
                        md_rec.Value = value
                    End If
                    md_rec.ValueNew = Nothing
                    md_rec.Description = MDxml_dr.TagDescription
                    MData.Add(MDxml_dr.TagName, md_rec)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads one IFD group. The filter picks definitions with TagClass EXIF and the matching
    ''' TagIFD, and each tag number goes into the JPEG or TIFF template for that group. PNG metadata
    ''' also gets the TIFF templates, since only jpg and jpeg select the JPEG ones.
    ''' </summary>
    Private Sub ReadAllEXIFbased(ByVal SubType As Metadata_Class)
        Dim S As String = ""
        Dim value As Object = Nothing
        Dim Jmeno_blob As BitmapMetadataBlob = Nothing

        Dim xPath_filter As String = "TagClass='EXIF' AND TagIFD='{0}'"
        Select Case SubType
            Case Metadata_Class.EXIF
                xPath_filter = String.Format(xPath_filter, "Exif")
            Case Metadata_Class.GPSinfo
                xPath_filter = String.Format(xPath_filter, "GPSInfo")
            Case Metadata_Class.IFD0
                xPath_filter = String.Format(xPath_filter, "IFD0")
        End Select
        Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(xPath_filter)

        For i As Integer = 0 To searchRows.Length - 1
            MDxml_dr = searchRows(i)
            My.Application.DoEvents()
            Try
                Select Case SubType
                    Case Metadata_Class.EXIF
                        If bmMetadata.Format.ToLower.Trim = "jpg" Or bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            S = Q_EXIF_Photo_JPG.Replace("#", MDxml_dr.Tag)
                        Else
                            S = Q_EXIF_Photo_TIFF.Replace("#", MDxml_dr.Tag)
                        End If
                    Case Metadata_Class.GPSinfo
                        If bmMetadata.Format.ToLower.Trim = "jpg" Or bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            S = Q_EXIF_GPS_JPG.Replace("#", MDxml_dr.Tag)
                        Else
                            S = Q_EXIF_GPS_TIFF.Replace("#", MDxml_dr.Tag)
                        End If
                    Case Metadata_Class.IFD0
                        If bmMetadata.Format.ToLower.Trim = "jpg" Or bmMetadata.Format.ToLower.Trim = "jpeg" Then
                            S = Q_EXIF_IFD0_JPG.Replace("#", MDxml_dr.Tag)
                        Else
                            S = Q_EXIF_Image_TIFF.Replace("#", MDxml_dr.Tag)
                        End If
                End Select
                ' Nothing means the tag is absent and nothing is recorded; a query error is caught
                ' below and skips only this tag.
                value = bmMetadata.GetQuery(S)
                If Not (value Is Nothing) Then

                    md_rec = New MD_row
                    md_rec.TagClass = MDxml_dr.TagClass
                    md_rec.Tag = MDxml_dr.Tag
                    md_rec.Name = MDxml_dr.TagName
                    md_rec.IFD = MDxml_dr.TagIFD
                    md_rec.Type = MDxml_dr.TagType
                    md_rec.TypeFormat = MDxml_dr.TagTypeFormat
                    md_rec.Xpath = S
                    ' âtení data
                    If md_rec.Type.Equals(T_Date) Then
                        md_rec.Value = getDateValue(value, md_rec.TypeFormat)
                    Else
                        ' Blobs become plain byte arrays so they can be shown and edited, and with
                        ' EditUnspecifiedAsByte the row is retyped Byte. Photo.MakerNote still
                        ' gets its row, but Value stays Nothing.
                        If TypeOf value Is BitmapMetadataBlob Then
                            Jmeno_blob = value
                            If Not md_rec.Name = "Photo.MakerNote" Then
                                If My.Settings.EditUnspecifiedAsByte Then md_rec.Type = T_Byte
                                md_rec.Value = Jmeno_blob.GetBlobValue
                            End If
                        Else : md_rec.Value = value
                        End If
                    End If
                    md_rec.ValueNew = Nothing
                    md_rec.Description = MDxml_dr.TagDescription
                    MData.Add(MDxml_dr.TagName, md_rec)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads XMP tags by name. When a query returns a nested BitmapMetadata, that is an array or
    ''' alternative container, the reader takes its first item at /{ulong=0}, or the x-default entry
    ''' if that query throws, and stores the chosen sub-path as Xpath. Example: a path ending in
    ''' /Name becomes /Name/{ulong=0}.
    ''' </summary>
    Private Sub ReadAllXMP()
        Dim S As String = ""
        Dim S_PrimtyValue As String = ""
        Dim S_x_default As String = ""
        Dim value As Object = Nothing

        Dim xPath_filter As String = "TagClass='XMP'"
        Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(xPath_filter)
        For i As Integer = 0 To searchRows.Length - 1
            MDxml_dr = searchRows(i)
            My.Application.DoEvents()

            Select Case bmMetadata.Format.ToLower.Trim
                Case "jpg", "jpeg"
                    S = Q_XMP_JPG
                Case "tif", "tiff"
                    S = Q_XMP_TIFF
            End Select
            ' Here # is replaced by the TagName, not by a tag number.
            S = S.Replace("#", MDxml_dr.TagName)

            Try
                value = bmMetadata.GetQuery(S)
                ' u XMP je treba kontrolovat jestli se nejedna o "bag" a “Alt”ernative
                If TypeOf value Is BitmapMetadata Then
                    Try
                        S_PrimtyValue = S & "/{ulong=0}"
                        value = bmMetadata.GetQuery(S_PrimtyValue)
                        S = S_PrimtyValue
                    Catch ex As Exception
                        S_x_default = S & "/x-default"
                        value = bmMetadata.GetQuery(S_x_default)
                        S = S_x_default
                    End Try
                End If

                If Not (value Is Nothing) Then
                    md_rec = New MD_row
                    md_rec.TagClass = MDxml_dr.TagClass
                    md_rec.Tag = MDxml_dr.Tag
                    md_rec.Name = MDxml_dr.TagName
                    md_rec.IFD = MDxml_dr.TagIFD
                    md_rec.Type = MDxml_dr.TagType
                    md_rec.TypeFormat = MDxml_dr.TagTypeFormat
                    md_rec.Xpath = S
                    ' âtení data
                    If md_rec.Type.Equals(T_Date) Then
                        md_rec.Value = getDateValue(value, md_rec.TypeFormat)
                    Else
                        md_rec.Value = value
                    End If
                    md_rec.ValueNew = Nothing
                    md_rec.Description = MDxml_dr.TagDescription
                    MData.Add(MDxml_dr.TagName, md_rec)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Same container handling as ReadAllXMP, for PNG text chunks. The format check leaves the
    ''' whole method on the first row, so nothing is read from a JPEG or TIFF file.
    ''' </summary>
    Private Sub ReadAlltEXt()
        Dim S As String = ""
        Dim S_PrimtyValue As String = ""
        Dim S_x_default As String = ""
        Dim value As Object = Nothing

        Dim xPath_filter As String = "TagClass='tEXt'"
        Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(xPath_filter)
        For i As Integer = 0 To searchRows.Length - 1
            MDxml_dr = searchRows(i)
            My.Application.DoEvents()

            If Not bmMetadata.Format.ToLower.Trim = "png" Then
                Exit Sub
            End If
            S = Q_tEXt_PNG

            S = S.Replace("#", MDxml_dr.TagName)

            Try
                value = bmMetadata.GetQuery(S)
                ' u XMP je treba kontrolovat jestli se nejedna o "bag" a “Alt”ernative
                If TypeOf value Is BitmapMetadata Then
                    Try
                        S_PrimtyValue = S & "/{ulong=0}"
                        value = bmMetadata.GetQuery(S_PrimtyValue)
                        S = S_PrimtyValue
                    Catch ex As Exception
                        S_x_default = S & "/x-default"
                        value = bmMetadata.GetQuery(S_x_default)
                        S = S_x_default
                    End Try
                End If

                If Not (value Is Nothing) Then
                    md_rec = New MD_row
                    md_rec.TagClass = MDxml_dr.TagClass
                    md_rec.Tag = MDxml_dr.Tag
                    md_rec.Name = MDxml_dr.TagName
                    md_rec.IFD = MDxml_dr.TagIFD
                    md_rec.Type = MDxml_dr.TagType
                    md_rec.TypeFormat = MDxml_dr.TagTypeFormat
                    md_rec.Xpath = S
                    ' âtení data
                    If md_rec.Type.Equals(T_Date) Then
                        md_rec.Value = getDateValue(value, md_rec.TypeFormat)
                    Else
                        md_rec.Value = value
                    End If
                    md_rec.ValueNew = Nothing
                    md_rec.Description = MDxml_dr.TagDescription
                    MData.Add(MDxml_dr.TagName, md_rec)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns the first frame's metadata from a decoder chosen by the extension of the stream's
    ''' file name. An unlisted extension leaves bd Nothing, so the Frames access throws and
    ''' OpenStream or GetThumnailImage catches it.
    ''' </summary>
    Private Shared Function GetMetadata(ByVal FS As System.IO.FileStream) As BitmapMetadata
        Dim bd As Object = Nothing

        Select Case System.IO.Path.GetExtension(FS.Name).ToLower.Trim
            Case ".jpg", ".jpeg"
                bd = New JpegBitmapDecoder(FS, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
            Case ".tiff", ".tif"
                bd = New TiffBitmapDecoder(FS, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
            Case ".png"
                bd = New PngBitmapDecoder(FS, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
        End Select
        ' Only frame 0 is read here; other frames of a multi-page TIFF are not.
        Return CType(bd.Frames(0).Metadata, BitmapMetadata)
    End Function

    ''' <summary>
    ''' Builds a byte array of length delka from a header split on backslashes: a numeric piece
    ''' becomes one byte, and any other piece gives one byte per character code. Example: "AB\7"
    ''' with delka 3 gives 65, 66, 7. Input that is too long, or a number above 255, stops the fill
    ''' and returns what was written so far.
    ''' </summary>
    Private Function GetByteArray(ByVal header As String, ByVal delka As Integer) As Byte()
        Dim bi() As Byte = Nothing
        Dim pozice As Integer = 0
        Dim itemu As String
        Dim itemz As Char
        Try
            ReDim bi(delka - 1)
            For Each itemu In header.Split("\")
                If IsNumeric(itemu) Then
                    bi(pozice) = CType(itemu, Byte)
                    pozice += 1
                Else
                    For Each itemz In itemu
                        bi(pozice) = Asc(itemz)
                        pozice += 1
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
        Return bi
    End Function

    ''' <summary>
    ''' True when bdata starts with every byte of bvyrobce. An empty bvyrobce gives True, and a
    ''' bdata shorter than bvyrobce ends in the Catch with False.
    ''' </summary>
    Private Function PorovnejHlavicku(ByVal bvyrobce() As Byte, ByRef bdata() As Byte) As Boolean
        PorovnejHlavicku = True
        Dim idx As Integer
        Try
            For idx = 0 To bvyrobce.Length - 1
                If bvyrobce(idx) <> bdata(idx) Then Return False
            Next
        Catch ex As Exception
            PorovnejHlavicku = False
        End Try
    End Function

    ''' <summary>
    ''' Display text for a row, taken from ValueNew when set and otherwise from Value, then
    ''' formatted by Type: Date as yyyy:MM:dd HH:mm:ss, rationals as n/d, GPS triples as degrees,
    ''' minutes and seconds, byte and undefined data as a byte list. An unlisted type or a
    ''' conversion error returns Nothing.
    ''' </summary>
    Public Shared Function GetStringValue(ByVal mdr As MD_row) As String
        Dim s As String = Nothing
        Dim val As Object = Nothing
        Try
            If mdr.ValueNew Is Nothing Then
                val = mdr.Value
            Else : val = mdr.ValueNew
            End If
            ' Type is trimmed and lowercased, and each case is lowercased too, so Rational and
            ' rational match.
            Select Case mdr.Type.Trim.ToLower
                Case T_Byte.ToLower
                    s = getByteString(val)
                Case T_Comment.ToLower
                    s = getCommentString(val)
                Case T_Date.ToLower
                    s = CDate(val).ToString("yyyy:MM:dd HH:mm:ss")
                Case T_GPSRational.ToLower
                    s = GetGPSRationalString(val)
                Case T_Rational.ToLower, T_SRational.ToLower
                    s = GetRationalString(val)
                Case T_String.ToLower, T_Short.ToLower, T_Long.ToLower
                    s = val.ToString
                Case T_Time.ToLower
                    s = CDate(val).ToString
                Case T_Undefined.ToLower
                    s = getByteString(val)
            End Select
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Wraps a bare value and type in a temporary MD_row so the same formatting works without a
    ''' read row.
    ''' </summary>
    Public Shared Function GetStringValue(ByVal Value As Object, ByVal TagType As String) As String
        Dim mdr As New MD_row
        Dim s As String = Nothing
        Try
            With mdr
                .Value = Value
                .Type = TagType
            End With
            s = GetStringValue(mdr)
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Shows a blob's bytes in the same form as getByteString.
    ''' </summary>
    Private Shared Function GetValueFromBlob(ByVal blob As BitmapMetadataBlob) As String
        Dim bval() As Byte = blob.GetBlobValue()
        Return getByteString(bval)
    End Function

    ''' <summary>
    ''' Writes each byte's decimal value after a 0x prefix, space-separated, so {1, 255} gives 0x1
    ''' 0x255. A value that is Nothing or not a byte array returns an empty string.
    ''' </summary>
    Public Shared Function getByteString(ByVal Val As System.Object) As String
        Dim s As String = ""
        Dim ba() As Byte
        Dim b As Byte

        Try
            ba = Val
            For Each b In Val
                s &= "0x" & b.ToString & " "
            Next
            s = s.Trim
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Parses Val exactly in the definition's format under the current culture; a mismatch or
    ''' non-string input returns the default DateTime instead of throwing.
    ''' </summary>
    Private Shared Function getDateValue(ByVal Val As System.Object, ByVal DateFormat As String) As DateTime
        Dim dt As DateTime = Nothing
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Try
            dt = DateTime.ParseExact(Val, DateFormat, culture)
        Catch ex As Exception
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Decodes a user comment. The first eight bytes are compared with the two known headers to
    ''' choose ASCII or UTF-16, any other header falls back to ASCII, and the text is decoded from
    ''' byte 8 to the end. Input shorter than eight bytes or not a byte array yields an empty
    ''' string.
    ''' </summary>
    Private Shared Function getCommentString(ByVal Val As System.Object) As String
        Dim s As String = ""
        Dim bUser(7) As Byte
        Dim bEncoded() As Byte = Nothing
        Dim Encoder As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim Cin As Char()
        Dim Encoding As String
        Dim bComment() As Byte
        Dim commTextUnicode As String
        Try
            bEncoded = Val
            Array.Copy(bEncoded, bUser, 8)
            Cin = New [Char](7) {}
            Encoder.GetChars(bEncoded, 0, 8, Cin, 0)
            Encoding = New [String](Cin)
            commTextUnicode = New [String](Encoder.GetChars(Unicode_kod))

            'zjisteni datoveho pole komentare
            ReDim bComment(bEncoded.Length - 10)
            Array.Copy(bEncoded, 8, bComment, 0, bComment.Length)

            Select Case Encoding
                ' The headers are compared as ASCII-decoded strings, not byte by byte.
                Case New [String](Encoder.GetChars(Ascii_kod))
                    Encoder = System.Text.Encoding.ASCII
                Case New [String](Encoder.GetChars(Unicode_kod))
                    Encoder = System.Text.Encoding.Unicode
                Case Else
                    Encoder = System.Text.Encoding.ASCII
            End Select
            Dim C = New [Char](Encoder.GetCharCount(bComment)) {}
            Encoder.GetChars(bEncoded, 8, bEncoded.Length - 8, C, 0)
            s = New [String](C)
        Catch ex As Exception
            s = ""
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Builds a user comment value as the header chosen by the UserCommentEncoding setting followed
    ''' by the encoded text, the layout getCommentString reads. Example: with ASCII, "Hi" gives the
    ''' eight header bytes then 72, 105. A setting other than ASCII or UNICODE leaves B Nothing, so
    ''' AddRange throws and Nothing is returned.
    ''' </summary>
    Public Shared Function GetCommentArray(ByVal Value As String) As Byte()
        Dim al As New ArrayList
        Dim B() As Byte = Nothing
        Dim ba() As Byte = Nothing
        Dim Encoder As System.Text.Encoding = System.Text.Encoding.ASCII
        Dim bufi As Integer
        Try

            Select Case My.Settings.UserCommentEncoding.ToUpper.Trim
                Case "ASCII"
                    B = Ascii_kod
                    Encoder = System.Text.Encoding.ASCII
                Case "UNICODE"
                    B = Unicode_kod
                    Encoder = System.Text.Encoding.Unicode
            End Select
            al.AddRange(B)
            B = Encoder.GetBytes(Value)
            al.AddRange(B)

            ReDim ba(al.Count - 1)
            For bufi = 0 To al.Count - 1
                ba(bufi) = al.Item(bufi)
            Next
        Catch ex As Exception
        End Try
        Return ba
    End Function

    ''' <summary>
    ''' Formats a three-rational GPS value with degrees and minutes rounded to whole numbers and
    ''' seconds to two places: 50/1, 30/1, 1234/100 gives 50° 30" 12.34'. The marks are the
    ''' separators GetGPSObject(String) splits on, so the text parses back. A zero element shows 0
    ''' without dividing, and any length other than three gives an empty string.
    ''' </summary>
    Private Shared Function GetGPSRationalString(ByVal Val As System.Object) As String
        Dim S As String = ""
        Dim bs() As ULong = New ULong(2) {}
        Dim ds() As Double = New Double(2) {}
        Try
            bs = Val
            If Not bs.Length = 3 Then
                Return S
            Else
                For i As Integer = 0 To 2
                    If bs(i) = 0 Then
                        ds(i) = 0
                    Else : ds(i) = GetRationalDouble(bs(i))
                    End If
                Next
                S = String.Format("{0}° {1}"" {2}'", Math.Round(ds(0), 0), Math.Round(ds(1), 0), Math.Round(ds(2), 2))
            End If
        Catch ex As Exception
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Late-bound BitConverter.GetBytes turns the boxed 64-bit value into eight bytes, which
    ''' GetRational splits; any failure gives an empty string.
    ''' </summary>
    Private Shared Function GetRationalString(ByVal Val As System.Object) As String
        Dim S As String = ""
        Dim B() As Byte = Nothing
        Try
            B = BitConverter.GetBytes(Val)
            S = GetRational(B).ToString("/")
        Catch ex As Exception
            Return ""
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Bytes 0 to 3 are the numerator and bytes 4 to 7 the denominator, each read as a signed Int32
    ''' in BitConverter's byte order. B needs at least eight bytes, or Array.Copy throws.
    ''' </summary>
    Private Shared Function GetRational(ByVal B() As Byte) As Rational
        Dim R As Rational
        Dim Numerator() As Byte = New Byte(3) {}
        Dim Denominator() As Byte = New Byte(3) {}
        Array.Copy(B, 0, Numerator, 0, 4)
        Array.Copy(B, 4, Denominator, 0, 4)

        R.Denominator = GetInt32(Denominator)
        R.Numerator = GetInt32(Numerator)

        Return R
    End Function

    ''' <summary>
    ''' Numerator divided by denominator as Double, so 1234/100 gives 12.34. A zero denominator
    ''' gives infinity or NaN, because Double division does not throw; a value BitConverter cannot
    ''' take returns 0.
    ''' </summary>
    Private Shared Function GetRationalDouble(ByVal Val As System.Object) As Double
        Dim tm As Double = 0
        Dim tn As Byte() = Nothing
        Dim trat As Rational
        Try
            tn = BitConverter.GetBytes(Val)
            trat = GetRational(tn)
            tm = CDbl(trat.Numerator) / CDbl(trat.Denominator)
        Catch ex As Exception
        End Try
        Return tm
    End Function

    ''' <summary>
    ''' Converts a GPS triple to decimal degrees as d + m/60 + s/3600: 50/1, 30/1, 1234/100 gives 50
    ''' + 0.5 + about 0.003428, roughly 50.5034. The result carries no hemisphere sign, and a triple
    ''' of any other length gives 0.
    ''' </summary>
    Private Shared Function GetGPSDouble(ByVal Val As System.Object) As Double
        Dim bs() As ULong = New ULong(2) {}
        Dim ds() As Double = New Double(2) {}
        Dim tm As Double = 0
        Try
            bs = Val
            If Not bs.Length = 3 Then
                Return tm
            Else
                For i As Integer = 0 To 2
                    If bs(i) = 0 Then
                        ds(i) = 0
                    Else : ds(i) = GetRationalDouble(bs(i))
                    End If
                Next
                tm = ds(0) + (ds(1) / 60) + (ds(2) / 3600)
            End If
        Catch ex As Exception
        End Try
        Return tm
    End Function

    ''' <summary>
    ''' Keeps three decimal places by truncation, so 1.5 gives "1500/1000" and 0.12345 gives
    ''' "123/1000", then packs the text with GetRationalFromString.
    ''' </summary>
    Public Shared Function GetRationalFromDouble(ByVal Value As Double) As System.Object
        Dim Vysl As System.Object = Nothing
        Dim s_value As String = ""
        Try
            s_value = Math.Floor(Value * 1000) & "/" & 1000
            Vysl = GetRationalFromString(s_value)
        Catch ex As Exception
        End Try
        Return Vysl
    End Function

    ''' <summary>
    ''' Packs "n/d" into one UInt64 with n in the first four bytes and d in the next four, the
    ''' layout GetRational reads back. On a little-endian machine "28/10" becomes 10 * 2^32 + 28 =
    ''' 42949672988. A missing or non-numeric part makes it return Nothing.
    ''' </summary>
    Public Shared Function GetRationalFromString(ByVal Value As String) As System.Object
        Dim Vysl As System.Object = Nothing
        Dim pomo As Rational
        Dim b, bn, bd As Byte()
        bd = New Byte(3) {}
        bn = New Byte(3) {}
        b = New Byte(7) {}
        Try
            pomo.Numerator = CInt(Value.Split("/")(0))
            pomo.Denominator = CInt(Value.Split("/")(1))

            bn = BitConverter.GetBytes(pomo.Numerator)
            bd = BitConverter.GetBytes(pomo.Denominator)

            Array.Copy(bn, 0, b, 0, 4)
            Array.Copy(bd, 0, b, 4, 4)
            Vysl = BitConverter.ToUInt64(b, 0)

        Catch ex As Exception
        End Try
        Return Vysl
    End Function

    ''' <summary>
    ''' Splits the absolute value into whole degrees, whole minutes and seconds rounded to two
    ''' places, writes them as text and parses that with the string overload. Example: -50.5 gives
    ''' "50° 30" 0'" and then 50/1, 30/1, 0/100.
    ''' </summary>
    Public Shared Function GetGPSObject(ByVal Value As Double) As System.Object
        Dim Vysl As System.Object = Nothing
        Dim x, menit, vteryn As Double
        x = 0 : menit = 0 : vteryn = 0
        Dim strx As String = ""
        Try
            ' The hemisphere is written by GetGPSRef, so only the size of the value goes here.
            Value = Math.Abs(Value)
            x = Math.Floor(Value) : strx = x & "° "
            menit = Math.Floor((Value - x) * 60) : strx &= menit & """ "
            vteryn = Math.Round(((Value - x - (menit / 60)) * 3600), 2) : strx &= vteryn & "'"
            Vysl = GetGPSObject(strx)
        Catch ex As Exception
        End Try
        Return Vysl
    End Function

    ''' <summary>
    ''' Parses degrees, minutes and seconds separated by °, " and ' into three packed rationals:
    ''' degrees and minutes over 1, seconds times 100 over 100, so 12.34 seconds becomes 1234/100.
    ''' CInt rounds degrees and minutes. Missing numbers stay 0, while a fourth number runs past
    ''' cislo and the result is Nothing.
    ''' </summary>
    Public Shared Function GetGPSObject(ByVal Value As String) As System.Object
        Dim Vysl As System.Object = Nothing

        Dim bn, bd As Byte()
        Dim zakladniPoleCisel(2) As ULong
        bn = New Byte(3) {}
        bd = New Byte(3) {}
        Dim Byte8(7) As Byte

        Dim SparsPole() As String = Nothing
        Dim SparsZnaky As Char() = {"°", Chr(34), "'"}

        Dim cislo As Double() = New Double(2) {}
        Dim t As Integer = 0

        Try
            SparsPole = Value.Split(SparsZnaky)
            For Each v As String In SparsPole
                If IsNumeric(v) Then
                    cislo(t) = CDbl(v) : t += 1
                End If
            Next
            bn = BitConverter.GetBytes(CInt(cislo(0)))
            bd = BitConverter.GetBytes(CInt(1))
            Array.Copy(bn, 0, Byte8, 0, 4)
            Array.Copy(bd, 0, Byte8, 4, 4)
            zakladniPoleCisel(0) = BitConverter.ToUInt64(Byte8, 0)

            bn = BitConverter.GetBytes(CInt(cislo(1)))
            bd = BitConverter.GetBytes(CInt(1))
            Array.Copy(bn, 0, Byte8, 0, 4)
            Array.Copy(bd, 0, Byte8, 4, 4)
            zakladniPoleCisel(1) = BitConverter.ToUInt64(Byte8, 0)

            bn = BitConverter.GetBytes(CInt(cislo(2) * 100))
            bd = BitConverter.GetBytes(CInt(100))
            Array.Copy(bn, 0, Byte8, 0, 4)
            Array.Copy(bd, 0, Byte8, 4, 4)
            zakladniPoleCisel(2) = BitConverter.ToUInt64(Byte8, 0)

            Vysl = zakladniPoleCisel
        Catch ex As Exception
        End Try
        Return Vysl
    End Function

    ''' <summary>
    ''' Hemisphere letter from the sign: a negative value gives S or W, zero and positive values
    ''' give N or E. It supplies the sign that GetGPSObject drops.
    ''' </summary>
    Public Shared Function GetGPSRef(ByVal Value As Decimal, ByVal isLatitude As Boolean) As String
        Dim S As String = ""
        Try
            If isLatitude Then
                If Value < 0 Then S = "S" Else S = "N"
            Else
                If Value < 0 Then S = "W" Else S = "E"
            End If
        Catch ex As Exception
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Guard for BitConverter.ToInt32, which reads four bytes from offset 0.
    ''' </summary>
    Private Shared Function GetInt32(ByVal B() As Byte) As Int32
        If B.Length < 4 Then Throw New ArgumentException("Data too short (4 bytes expected)", "B")
        Return BitConverter.ToInt32(B, 0)
    End Function

    ''' <summary>
    ''' True only when rows named for both latitude and longitude are present; the Ref and altitude
    ''' rows are not checked. It scans the values by Name rather than looking up keys.
    ''' </summary>
    Public Shared Function ContainsGPS(ByRef MD As System.Collections.Hashtable) As Boolean
        Dim oRec As MD_row
        oRec = New MD_row
        ContainsGPS = False
        Dim conLat = False
        Dim conLon = False

        For Each zaz In MD.Values
            oRec = zaz
            If oRec.Name = Metadata.EXIF_GPSLatitude Then conLat = True
            If oRec.Name = Metadata.EXIF_GPSLongitude Then conLon = True
        Next
        ContainsGPS = conLat And conLon
    End Function

    ''' <summary>
    ''' Fills a GPS structure from the six GPS rows, converting coordinates with GetGPSDouble and
    ''' altitude with GetRationalDouble. Without both coordinates, or when a conversion throws, it
    ''' returns an empty GPS of zeros and Nothing instead of raising.
    ''' </summary>
    Public Shared Function GPSinfo(ByRef MD As System.Collections.Hashtable) As Metadata.GPS
        Dim gpsr As GPS
        Try
            If Not ContainsGPS(MD) Then Return Nothing
            Dim oRecGSPinfo As MD_row
            oRecGSPinfo = MD.Item(EXIF_GPSLatitudeRef)
            gpsr.GPSLatitudeRef = CStr(oRecGSPinfo.Value)

            oRecGSPinfo = MD.Item(EXIF_GPSLatitude)
            gpsr.GPSLatitude = GetGPSDouble(oRecGSPinfo.Value)

            oRecGSPinfo = MD.Item(EXIF_GPSLongitudeRef)
            gpsr.GPSLongitudeRef = CStr(oRecGSPinfo.Value)

            oRecGSPinfo = MD.Item(EXIF_GPSLongitude)
            gpsr.GPSLongitude = GetGPSDouble(oRecGSPinfo.Value)

            oRecGSPinfo = MD.Item(EXIF_GPSAltitude)
            gpsr.GPSAltitude = GetRationalDouble(oRecGSPinfo.Value)

            oRecGSPinfo = MD.Item(EXIF_GPSAltitudeRef)
            gpsr.GPSAltitudeRef = CStr(oRecGSPinfo.Value)

        Catch ex As Exception
            Return Nothing
        End Try
        Return gpsr
    End Function

    ''' <summary>
    ''' Empty string when the tag is missing or its value is Nothing, because ToString on Nothing
    ''' throws into the Catch.
    ''' </summary>
    Public Shared Function GetEXIFMake(ByRef MD As System.Collections.Hashtable) As String
        Dim oRec As MD_row
        oRec = New MD_row
        Dim s As String = ""
        Try
            If MD.ContainsKey(EXIF_MakeName) Then
                oRec = MD.Item(EXIF_MakeName)
                s = oRec.Value.ToString
            End If
        Catch ex As Exception
        End Try
        Return s
    End Function

    Public Shared Function GetEXIFModel(ByRef MD As System.Collections.Hashtable) As String
        Dim oRec As MD_row
        oRec = New MD_row
        Dim s As String = ""
        Try
            If MD.ContainsKey(EXIF_ModelName) Then
                oRec = MD.Item(EXIF_ModelName)
                s = oRec.Value.ToString
            End If
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Reads the tag under EXIF_FnumberName and returns its rational as a number rounded to one
    ''' decimal, so 28/10 gives 2.8; a missing tag gives an empty string.
    ''' </summary>
    Public Shared Function GetEXIFShutter(ByRef MD As System.Collections.Hashtable) As String
        Dim oRec As MD_row
        oRec = New MD_row
        Dim s As String = ""
        Try
            If MD.ContainsKey(EXIF_FnumberName) Then
                oRec = MD.Item(EXIF_FnumberName)
                s = Math.Round(GetRationalDouble(oRec.Value), 1).ToString
            End If
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Exposure time as display text through GetStringValue, so a Rational-typed definition gives
    ''' n/d such as 1/125.
    ''' </summary>
    Public Shared Function GetEXIFExposureTime(ByRef MD As System.Collections.Hashtable) As String
        Dim oRec As MD_row
        oRec = New MD_row
        Dim s As String = ""
        Try
            If MD.ContainsKey(EXIF_ExposureTimeName) Then
                oRec = MD.Item(EXIF_ExposureTimeName)
                s = GetStringValue(oRec)
            End If
        Catch ex As Exception
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Collects definition rows whose TagType is exactly Date; Time rows are left out. An error
    ''' returns whatever was added before it.
    ''' </summary>
    Public Shared Function GetDatumoveTagy(ByVal MDXML_metadata_datatable As MDXMLclass.metadataDataTable) As System.Collections.ArrayList
        Dim arl As New System.Collections.ArrayList
        Dim datov As MDXMLclass.metadataRow
        Try
            Dim searchRows() As System.Data.DataRow = MDXML_metadata_datatable.Select("TagType='Date'")
            For i As Integer = 0 To searchRows.Length - 1
                datov = searchRows(i)
                arl.Add(datov)
            Next
        Catch ex As Exception
        End Try
        Return arl
    End Function

    ''' <summary>
    ''' First definition row with the given tag number, or Nothing when none matches, because
    ''' indexing the empty result throws and is caught. The tag goes into the filter text as given.
    ''' </summary>
    Public Function GetDataByTag(ByVal Tag As String) As MDXMLclass.metadataRow
        Dim MDRow As MDXMLclass.metadataRow = Nothing
        Try
            Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(String.Format("Tag='{0}'", Tag))
            MDRow = searchRows(0)
        Catch ex As Exception
        End Try
        Return MDRow
    End Function
    ''' <summary>
    ''' Lookup by class and name, for example TagClass EXIF and TagName Photo.FNumber; Nothing when
    ''' absent.
    ''' </summary>
    Public Function GetDataByName(ByVal FullTag As FullTag) As MDXMLclass.metadataRow
        Dim MDRow As MDXMLclass.metadataRow = Nothing
        Try
            Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(String.Format("TagClass='{0}' AND TagName='{1}'", FullTag.TagClass, FullTag.TagName))
            MDRow = searchRows(0)
        Catch ex As Exception
        End Try
        Return MDRow
    End Function
    ''' <summary>
    ''' Lookup by the numeric ID column; Nothing when absent.
    ''' </summary>
    Public Function GetDataByID(ByVal ID As Integer) As MDXMLclass.metadataRow
        Dim MDRow As MDXMLclass.metadataRow = Nothing
        Try
            Dim searchRows() As System.Data.DataRow = MDxml_dt.Select(String.Format("ID={0}", ID))
            MDRow = searchRows(0)
        Catch ex As Exception
        End Try
        Return MDRow
    End Function

    ''' <summary>
    ''' Applies a list of PopisZmen changes to every frame and saves the file. Each frame's metadata
    ''' is cloned, padded for JPEG, given to a new frame for the matching encoder and then edited,
    ''' with one log entry per change per frame. The encoder writes a temp file, the source stream
    ''' is closed, and UlozitSoubor moves the result into place and adds the save entry. MData is
    ''' not reread here.
    ''' </summary>
    Public Function ZapsatBezRekomprese(ByVal SeznamZmen As ArrayList, ByVal MEcmd As Boolean, Optional ByVal DestinationPath As String = "", Optional ByVal SaveAs As String = "", Optional ByVal TiffCompression As TiffCompressOption = TiffCompressOption.None) As ArrayList

        Dim mdrl As New ArrayList
        Dim log As New Log
        ' Opened before the Try, so a source that cannot be opened raises to the caller instead of
        ' producing a log entry.
        Dim FS_Source As New System.IO.FileStream(myFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)

        Dim bd As BitmapDecoder = Nothing
        Dim bf As BitmapFrame = Nothing
        Dim bmMetadata As BitmapMetadata = Nothing
        ' The temp name keeps the source's extension, so the Metadata instance that UlozitSoubor
        ' builds over it picks the same decoder.
        Dim FS_temp_file As String = funkce.GetTempFilename(IO.Path.GetExtension(myFilename))
        Dim JpegBitmapEncoder As JpegBitmapEncoder = Nothing
        Dim TiffBitmapEncoder As TiffBitmapEncoder = Nothing
        Dim PngBitmapEncoder As PngBitmapEncoder = Nothing
        Dim TempFile As System.IO.FileStream = Nothing
        Dim XPath As String = ""


        Dim md As New MD_row
        Dim datas As Object = Nothing
        Dim Metadata As Metadata = Nothing
        Dim h1 As New System.Collections.Hashtable
        Dim PopisZmen As PopisZmen = Nothing

        Dim XP As String = ""

        Try
            ' JPEG and TIFF decode without caching and PNG with the default cache; TIFF also takes
            ' the requested compression.
            Select Case GetFileType
                Case TypSouboruEnum.JPEG
                    bd = New JpegBitmapDecoder(FS_Source, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    JpegBitmapEncoder = New JpegBitmapEncoder
                Case TypSouboruEnum.TIFF
                    bd = New TiffBitmapDecoder(FS_Source, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.None)
                    TiffBitmapEncoder = New TiffBitmapEncoder
                    TiffBitmapEncoder.Compression = TiffCompression
                Case TypSouboruEnum.PNG
                    bd = New PngBitmapDecoder(FS_Source, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.Default)
                    PngBitmapEncoder = New PngBitmapEncoder
            End Select

            ' h1 is the live MData table, so every change looks up the values from the last
            ' ReadAllMetadata.
            h1 = Me.MData

            For Each bf In bd.Frames
                If Not bf Is Nothing And Not bf.Metadata Is Nothing Then
                    ' Frame metadata from a decoder is read-only, so the clone is what the
                    ' SetQuery and RemoveQuery calls below change.
                    bmMetadata = CType(bf.Metadata.Clone, BitmapMetadata)

                    ' Only JPEG frames get padding queries.
                    If GetFileType = TypSouboruEnum.JPEG Then
                        bmMetadata.SetQuery("/app1/ifd/PaddingSchema:Padding", MetadataPaddingSize) 'IFD Metadata
                        bmMetadata.SetQuery("/app1/ifd/exif/PaddingSchema:Padding", MetadataPaddingSize) ' Exif Metadata
                        bmMetadata.SetQuery("/xmp/PaddingSchema:Padding", MetadataPaddingSize) ' XMP Metadata
                    End If

                    Select Case GetFileType
                        Case TypSouboruEnum.JPEG
                            JpegBitmapEncoder.Frames.Add(BitmapFrame.Create(bf, bf.Thumbnail, bmMetadata, bf.ColorContexts))
                        Case TypSouboruEnum.TIFF
                            'Jako nalea o jeho ztratu musi byt dany frame pouzit
                            TiffBitmapEncoder.Frames.Add(BitmapFrame.Create(bf, bf.Thumbnail, bmMetadata, bf.ColorContexts))
                        Case TypSouboruEnum.PNG
                            'Jako nalea o jeho ztratu musi byt dany frame pouzit
                            PngBitmapEncoder.Frames.Add(BitmapFrame.Create(bf, bf.Thumbnail, bmMetadata, bf.ColorContexts))
                    End Select

                    For Each PC As PopisZmen In SeznamZmen
                        Try
                            My.Application.DoEvents()
                            ' PC.Nazev carries the class prefix, for example EXIF.Photo.FNumber,
                            ' and BezClass strips it to the MData key. A tag that was not read
                            ' gives an empty MD_row, so Xpath is Nothing and the query comes from
                            ' the definition through GetQueryByTagName.
                            md = CType(h1(BezClass(PC.Nazev)), Metadata.MD_row)
                            XPath = md.Xpath
                            If XPath Is Nothing Then XPath = GetQueryByTagName(PC.Nazev, myFilename)
                            ' An empty query counts the same as none.
                            If Not XPath Is Nothing And Not XPath = "" Then
                                log = New Log()
                                ' The change is rebuilt with the value as read, so the formatter
                                ' sees the old and new values together.
                                PopisZmen = New PopisZmen(PC.Tag, PC.Nazev, PC.Type, md.Value, PC.NovaHodnota, PC.AdvancedFeature)
                                datas = FormatujHodnotuProZapis(myFilename, PopisZmen, h1)
                                ' A change that resolves to Nothing deletes the tag instead of
                                ' writing an empty value.
                                If datas Is Nothing Then
                                    bmMetadata.RemoveQuery(XPath)
                                Else
                                    bmMetadata.SetQuery(XPath, datas)
                                End If
                                log.ikona = log_ikona.OK
                                log.vysledek = "OK"
                                log.operace = PC.Nazev
                                log.isSaveAction = False
                                mdrl.Add(log)
                            Else
                                ' No query could be built for this tag, so the change is skipped
                                ' with a warning that uses message 175.
                                log.ikona = log_ikona.Varovani
                                log.vysledek = MDxml.Get_MessagesByID(175, "")
                                log.operace = PC.Nazev
                                log.isSaveAction = False
                                mdrl.Add(log)
                            End If

                        Catch ex As Exception
                            ' A failed lookup, format or SetQuery marks only this change as an
                            ' error; the other changes and the save still run.
                            log.ikona = log_ikona.Chyba
                            log.vysledek = "Error"
                            log.operace = PC.Nazev
                            log.isSaveAction = False
                            mdrl.Add(log)
                        End Try
                    Next

                End If
            Next

            Try
                ' The encoder writes to a temp file while the source stream is still open for the
                ' decoder's frames.
                TempFile = New IO.FileStream(FS_temp_file, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                TempFile.Seek(0, IO.SeekOrigin.Begin)
                Select Case GetFileType
                    Case TypSouboruEnum.JPEG
                        JpegBitmapEncoder.Save(TempFile)
                    Case TypSouboruEnum.TIFF
                        TiffBitmapEncoder.Save(TempFile)
                    Case TypSouboruEnum.PNG
                        PngBitmapEncoder.Save(TempFile)
                End Select
                ' The source must be closed before UlozitSoubor can copy over it.
                FS_Source.Close()
                TempFile.Close()
                ' From here on this object and the save step refer to the SaveAs path, including
                ' the backup taken in output mode 0; the file time comes from the file read here.
                Dim Zdroj As String = myFilename
                If Not SaveAs = "" Then myFilename = SaveAs
                log = New Log()
                log = UlozitSoubor(FS_temp_file, myFilename, Zdroj, MEcmd, DestinationPath)
                mdrl.Add(log)
            Catch ex As Exception
                FS_Source.Close()
                If Not TempFile Is Nothing Then TempFile.Close()
                ' Encoding or copy errors become one warning save entry whose text is message 30
                ' filled with the exception message.
                log = New Log() With {.operace = MDxml.Get_MessagesByID(64, ""), .ikona = log_ikona.Varovani, .isSaveAction = True, _
                             .vysledek = String.Format(MDxml.Get_MessagesByID(30, ""), ex.Message)}
                mdrl.Add(log)
            End Try

        Catch ex As Exception ' chyba otevreni
            ' Decoder or frame errors before saving end the whole call with a single warning using
            ' message 174.
            FS_Source.Close()
            log.operace = "?" : log.ikona = log_ikona.Varovani
            log.vysledek = String.Format(MDxml.Get_MessagesByID(174, ""), ex.Message)
            mdrl.Add(log)
        End Try

        Return mdrl
    End Function

    ''' <summary>
    ''' Builds a query from the definition row: the format's template from TagQueryJPG, TagQueryTIFF
    ''' or TagQueryPNG, with # replaced by the TagName and % by the tag number. Returns Nothing when
    ''' no row matches or the extension has no template.
    ''' </summary>
    Public Function GetQueryByTagName(ByVal TagNameWithClass As String, ByVal FileName As String) As String

        Dim Xpath As String = Nothing
        Dim Ext As String = ""
        Dim XP1, XP As String : XP1 = "" : XP = "" : Dim XP2 As String = ""
        Try
            Ext = System.IO.Path.GetExtension(FileName).Trim.ToLower

            MDxml_dr = GetDataByName(Me.GetClassAndTagName(TagNameWithClass))

            If Not MDxml_dr Is Nothing Then
                Select Case Ext
                    Case ".jpg", ".jpeg"
                        Xpath = MDxml_dr.TagQueryJPG
                    Case ".tif", ".tiff"
                        Xpath = MDxml_dr.TagQueryTIFF
                    Case ".png"
                        Xpath = MDxml_dr.TagQueryPNG
                End Select

                Xpath = Xpath.Replace("#", MDxml_dr.TagName)
                Xpath = Xpath.Replace("%", MDxml_dr.Tag)
            End If
        Catch ex As Exception
        End Try
        Return Xpath

    End Function

    ''' <summary>
    ''' Drops everything up to and including the first dot, so EXIF.Photo.FNumber gives
    ''' Photo.FNumber. With no dot IndexOf gives -1 and the whole string comes back.
    ''' </summary>
    Public Shared Function BezClass(ByVal S As String) As String
        Dim I As Integer
        Dim T As String = S
        I = 0
        Try
            I = S.IndexOf("."c)
            T = S.Substring(I + 1)
        Catch ex As Exception
        End Try
        Return T
    End Function

    ''' <summary>
    ''' Splits at the first dot, so EXIF.Photo.FNumber gives TagClass EXIF and TagName
    ''' Photo.FNumber. With no dot Substring throws and both fields stay Nothing.
    ''' </summary>
    Public Shared Function GetClassAndTagName(ByVal S As String) As FullTag
        Dim I As Integer
        Dim R As New FullTag
        I = 0
        Try
            I = S.IndexOf("."c)
            R.TagClass = S.Substring(0, I)
            R.TagName = S.Substring(I + 1)
        Catch ex As Exception
        End Try
        Return R
    End Function

    ''' <summary>
    ''' Finishes a save from the temp file: sets its last-write time by FDO_date_mode, copies it by
    ''' FDO_output_mode or DestPath, then deletes it. Mode 0 without DestPath overwrites
    ''' OriginalFilename after an optional backup, which is skipped when MEcmd is set; mode 1 copies
    ''' to FDO_output_path under the same file name; a DestPath copies there. Any error becomes a
    ''' Chyba result with the exception text.
    ''' </summary>
    Private Function UlozitSoubor(ByVal NewFileName As String, ByVal OriginalFilename As String, ByVal SourceFilename As String, ByVal MEcmd As Boolean, Optional ByVal DestPath As String = "") As Log
        ' A second instance over the temp file, read in full so that mode 2 can take its date tag
        ' from the saved metadata.
        Dim mymd As New Metadata(NewFileName)
        Dim h As New System.Collections.Hashtable
        Dim log As New Log
        Try

            h = mymd.g
            log.operace = MDxml.Get_MessagesByID(64, "")
            log.isSaveAction = True
            mymd.ReadAllMetadata()

            ' Mode 0 carries the source file's last-write time over.
            If My.Settings.FDO_date_mode = 0 Then
                System.IO.File.SetLastWriteTime(NewFileName, System.IO.File.GetLastWriteTime(SourceFilename))
            End If

            ' zachování data vybraného tagu
            If My.Settings.FDO_date_mode = 2 Then
                ' FDO_date_option_tag names an MData key whose value becomes the file time; if
                ' CDate cannot convert it, the source file's time stays. During daylight saving
                ' the zone's delta is added, so 12:00 with a one-hour delta becomes 13:00.
                Dim Tag As String = My.Settings.FDO_date_option_tag
                Dim mdr0 As Metadata.MD_row = h.Item(Tag)
                Dim tS As String = CStr(mdr0.Value)
                Dim Mdat As Date = System.IO.File.GetLastWriteTime(SourceFilename)
                Try
                    Mdat = CDate(tS)
                Catch ex As Exception
                End Try
                If System.TimeZone.CurrentTimeZone.IsDaylightSavingTime(Mdat) Then
                    Mdat = Mdat.Add(System.TimeZone.CurrentTimeZone.GetDaylightChanges(Mdat.Year).Delta)
                End If
                Try
                    System.IO.File.SetLastWriteTime(NewFileName, Mdat)
                Catch ex As Exception
                    log.vysledek = "cannot set filetime"
                    log.ikona = log_ikona.Varovani
                End Try
            End If

            Dim outPath As String = My.Settings.FDO_output_path
            If DestPath = "" And My.Settings.FDO_output_mode = 0 Then

                If My.Settings.FDO_do_backup And My.Settings.FDO_output_mode = 0 And Not MEcmd Then
                    VytvoritZalohu(OriginalFilename)
                End If
                ' Runs only after the backup copy succeeded, because VytvoritZalohu rethrows a
                ' failed copy and ends the save.
                System.IO.File.Copy(NewFileName, OriginalFilename, True)

            ElseIf DestPath = "" And My.Settings.FDO_output_mode = 1 Then
                System.IO.File.Copy(NewFileName, System.IO.Path.Combine(outPath, System.IO.Path.GetFileName(OriginalFilename)), True)
            ElseIf Not DestPath = "" Then
                System.IO.File.Copy(NewFileName, System.IO.Path.Combine(DestPath, System.IO.Path.GetFileName(OriginalFilename)), True)
            End If
            ' With DestPath empty and an output mode other than 0 or 1, nothing is copied, yet the
            ' temp file is still deleted.
            System.IO.File.Delete(NewFileName)

            ' A file-time warning set above is kept; otherwise the save is marked OK.
            If log.vysledek = "" Then
                log.ikona = log_ikona.OK
                log.vysledek = "OK"
            End If

        Catch ex As Exception
            log.ikona = log_ikona.Chyba
            log.vysledek = ex.Message
        End Try
        Return log
    End Function

    ''' <summary>
    ''' Copies the original beside itself as name + message 24 text + "_" + a 14-digit
    ''' yyyyMMddHHmmss timestamp + extension. A backup made in the same second is overwritten, and a
    ''' failed copy is thrown on to UlozitSoubor, which logs it and leaves the original untouched.
    ''' </summary>
    Private Sub VytvoritZalohu(ByVal OriginalFilename As String)
        Dim Chyba As String = ""
        Dim S As String = ""
        Dim Outpath As String = ""

        S = OriginalFilename : Outpath = System.IO.Path.GetDirectoryName(S) & "\"
        Outpath &= System.IO.Path.GetFileNameWithoutExtension(S)
        Outpath &= MDxml.Get_MessagesByID(24, "") & "_" & Now.ToString("yyyyMMddHHmmss")
        Outpath &= System.IO.Path.GetExtension(S)
        Try
            System.IO.File.Copy(S, Outpath, True)
        Catch ex As Exception
            Throw
        End Try

        Outpath = "" : S = ""

        If Chyba <> "" Then MsgBox(Chyba, MsgBoxStyle.Exclamation, MDxml.Get_MessagesByID(30, ""))

    End Sub

    ''' <summary>
    ''' Date and time values are written as text in the TagTypeFormat of the first definition row
    ''' with the same Tag number. An exception goes to the caller, which logs the change as an
    ''' error; only a change without a new value returns Nothing, which removes the tag.
    ''' </summary>
    Private Function FormatujHodnotuProZapis(ByVal Filename As String, ByVal z As PopisZmen, ByVal MData As System.Collections.Hashtable) As Object
        Dim Vys As Object = Nothing
        Dim Format As String = ""
        Try
            ' A missing definition for z.Tag makes this line throw, and that exception is passed
            ' on to the caller.
            Format = GetDataByTag(z.Tag).TagTypeFormat
            Select Case z.Type
                Case T_Date, T_Time

                    If Not z.AdvancedFeature Is Nothing Then
                        ' With an advanced feature the value comes from funkce.ProcessAFValue over
                        ' the file and MData instead of NovaHodnota.
                        Vys = CDate(funkce.ProcessAFValue(z, Filename, MData)).ToString(Format)
                    Else
                        If z.NovaHodnota Is Nothing Then
                            Vys = Nothing
                        Else : Vys = CDate(z.NovaHodnota).ToString(Format)
                        End If
                    End If
                Case Else
                    If Not z.AdvancedFeature Is Nothing Then
                        Vys = funkce.ProcessAFValue(z, Filename, MData)
                    Else : Vys = z.NovaHodnota
                    End If
            End Select

        Catch ex As Exception
            Throw
        End Try
        Return Vys
    End Function

    ''' <summary>
    ''' Returns a thumbnail Image. Without HQ it first tries the embedded IFD1 thumbnail of a JPEG
    ''' or TIFF; PNG, a missing thumbnail or HQ decodes the whole image and scales it. Any error
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetThumnailImage(ByVal FileName As String, ByVal HQ As Boolean, Optional ByVal RequestedWidth As Integer = 300, Optional ByVal RequestedHeight As Integer = 200) As System.Drawing.Image
        Dim uj As System.Drawing.Bitmap = Nothing
        Dim bm_bak As System.Drawing.Bitmap = Nothing
        Dim gr As System.Drawing.Graphics = Nothing

        Dim miniatura As System.Drawing.Image = Nothing
        Dim mimetype As String = ""
        Dim myStream As System.IO.FileStream = Nothing
        Dim bmMetadata As BitmapMetadata = Nothing
        Dim obj_thumbnail As Object = Nothing
        Dim blob_t As BitmapMetadataBlob = Nothing
        Dim b_thumbnail() As Byte = Nothing
        Dim stream As MemoryStream = Nothing

        Dim UjWith As Integer = 0
        Dim UjHeight As Integer = 0
        Dim oldbmp As System.Drawing.Bitmap = Nothing
        Dim newbmp As System.Drawing.Bitmap = Nothing
        Try
            If Not HQ Then
                myStream = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                bmMetadata = GetMetadata(myStream)

                Select Case System.IO.Path.GetExtension(FileName).ToLower
                    Case ".jpg", ".jpeg"
                        obj_thumbnail = bmMetadata.GetQuery(Q_IFD1_JPG)
                    Case ".tiff", ".tif"
                        obj_thumbnail = bmMetadata.GetQuery(Q_IFD1_TIFF)
                End Select

            End If
            If obj_thumbnail Is Nothing Or HQ Then
                oldbmp = CType(System.Drawing.Bitmap.FromFile(FileName), Bitmap)
                ' Landscape images fit the requested width, portrait and square ones the requested
                ' height, keeping the aspect ratio: 4000x3000 with 300x200 gives 300x225, and
                ' 3000x4000 gives 150x200.
                If oldbmp.Width > oldbmp.Height Then
                    UjWith = RequestedWidth
                    UjHeight = oldbmp.Height * RequestedWidth / oldbmp.Width
                Else
                    UjWith = oldbmp.Width * RequestedHeight / oldbmp.Height
                    UjHeight = RequestedHeight
                End If
                newbmp = New Bitmap(UjWith, UjHeight)
                gr = Graphics.FromImage(newbmp)
                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                gr.DrawImage(oldbmp, 0, 0, UjWith - 1, UjHeight - 1)
                uj = newbmp
            Else
                blob_t = CType(obj_thumbnail, BitmapMetadataBlob)
                b_thumbnail = blob_t.GetBlobValue
                ' The MemoryStream is not closed, because GDI+ needs the stream of a FromStream
                ' bitmap for as long as the bitmap lives.
                stream = New MemoryStream(b_thumbnail)
                uj = System.Drawing.Bitmap.FromStream(stream)
            End If

        Catch ex As Exception
        Finally
            ' Closes the file and disposes the source bitmap and the Graphics; the returned bitmap
            ' belongs to the caller.
            If Not myStream Is Nothing Then myStream.Close()
            If Not gr Is Nothing Then gr.Dispose()
            If Not oldbmp Is Nothing Then oldbmp.Dispose()
        End Try
        Return uj
    End Function

End Class
End Namespace
