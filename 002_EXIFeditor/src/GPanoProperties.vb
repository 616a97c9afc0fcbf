' Holds one image's panorama (GPano) and GPS values for editing in a property grid, and turns them
' into a list of change entries. The System.ComponentModel attributes on each property give the
' grid its category, help text and default value, and say whether the property can be edited. The
' GPS position is shown read-only. GetAllPZ walks the fixed ID list SeznamID, and GetPZByID looks
' up each ID's metadata row through funkce.MDXML, reads the matching property and wraps the row's
' tag data and the value in a PopisZmen. Entries are built from the properties' values at the time
' GetAllPZ runs, so values must be set before it is called.
Imports System.ComponentModel
Imports System.Globalization

Public Class GPanoProperties


    ''' <summary>
    ''' GPS values live here beside the panorama values. Latitude and longitude are held as plain
    ''' Double and are put into tag form only by Metadata.GetGPSObject when an entry is built.
    ''' </summary>
    Private m_GPSInfo_GPSLatitudeRef As String
    Private m_GPSInfo_GPSLatitude As Double
    Private m_GPSInfo_GPSLongitudeRef As String
    Private m_GPSInfo_GPSLongitude As Double
    Private m_UsePanoramaViewer As Boolean
    Private m_CaptureSoftware As String
    Private m_StitchingSoftware As String
    Private m_ProjectionType As String
    Private m_CroppedAreaImageWidthPixels As Integer
    Private m_CroppedAreaImageHeightPixels As Integer
    Private m_FullPanoWidthPixels As Integer
    Private m_FullPanoHeightPixels As Integer
    Private m_CroppedAreaLeftPixels As Integer
    Private m_CroppedAreaTopPixels As Integer
    ''' <summary>
    ''' The three pose angles are stored as text, although their properties take and return Decimal.
    ''' Every get therefore parses and every set formats, using the current culture.
    ''' </summary>
    Private m_PoseHeadingDegrees As String
    Private m_PosePitchDegrees As String
    Private m_PoseRollDegrees As String
    ''' <summary>
    ''' Unlike the Pose fields, these are kept as Decimal, so they round-trip exactly and are turned
    ''' into text only in GetPZByID.
    ''' </summary>
    Private m_InitialViewHeadingDegrees As Decimal
    Private m_InitialViewPitchDegrees As Decimal
    Private m_InitialViewRollDegrees As Decimal
    Private m_InitialHorizontalFOVDegrees As Decimal
    ''' <summary>
    ''' A date that is never set stays at Date.MinValue, and that value is passed on as is.
    ''' </summary>
    Private m_FirstPhotoDate As Date
    Private m_LastPhotoDate As Date
    Private m_SourcePhotosCount As Integer
    Private m_ExposureLockUsed As Boolean
    ''' <summary>
    ''' Each member's number is the ID passed to funkce.MDXML.Get_Metadata_DataByID. The numbers are
    ''' not contiguous, so a new member needs its exact ID, an entry in SeznamID and a Case in
    ''' GetPZByID. Without the SeznamID entry GetAllPZ never sends it, and without the Case its
    ''' entry carries Nothing as the value.
    ''' </summary>
    Enum GPanoEnum
        GPSLatitudeRef = 130
        GPSLatitude = 131
        GPSLongitudeRef = 132
        GPSLongitude = 133
        UsePanoramaViewer = 449
        CaptureSoftware = 450
        StitchingSoftware = 451
        ProjectionType = 452
        PoseHeadingDegrees = 453
        PosePitchDegrees = 454
        PoseRollDegrees = 455
        InitialViewHeadingDegrees = 456
        InitialViewPitchDegrees = 457
        InitialViewRollDegrees = 458
        InitialHorizontalFOVDegrees = 459
        FirstPhotoDate = 460
        LastPhotoDate = 461
        SourcePhotosCount = 462
        ExposureLockUsed = 463
        CroppedAreaImageWidthPixels = 464
        CroppedAreaImageHeightPixels = 465
        FullPanoWidthPixels = 466
        FullPanoHeightPixels = 467
        CroppedAreaLeftPixels = 468
        CroppedAreaTopPixels = 469
    End Enum
    ''' <summary>
    ''' The constructor sets nothing, so strings start as Nothing, numbers at 0, Booleans at False
    ''' and dates at Date.MinValue, whatever the DefaultValue attributes say. DefaultValue only
    ''' affects how the grid marks and resets a value.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ReadOnly(True) only blocks editing in the grid. Code can still assign the GPS values through
    ''' these setters.
    ''' </summary>
    <[ReadOnly](True)>
    <DefaultValue("")>
    <Description("Indicates whether the latitude is north or south latitude. The ASCII value 'N' indicates north latitude, and 'S' is south latitude.")>
    <Category("GPS position")>
    Public Property GPSLatitudeRef() As String
        Get
            Return m_GPSInfo_GPSLatitudeRef
        End Get
        Set(value As String)
            m_GPSInfo_GPSLatitudeRef = value
        End Set
    End Property

    ''' <summary>
    ''' The description speaks of three rational values, but the property holds a single Double.
    ''' Turning it into the tag's form is left to Metadata.GetGPSObject in GetPZByID.
    ''' </summary>
    <[ReadOnly](True)>
    <DefaultValue("")>
    <Category("GPS position")>
    <Description("Indicates the latitude. The latitude is expressed as three RATIONAL values giving the degrees, minutes, and seconds, respectively. When degrees, minutes and seconds are expressed, the format is dd/1,mm/1,ss/1. When degrees and minutes are used and, for example, fractions of minutes are given up to two decimal places, the format is dd/1,mmmm/100,0/1.")>
    Public Property GPSLatitude() As Double
        Get
            Return m_GPSInfo_GPSLatitude
        End Get
        Set(value As Double)
            m_GPSInfo_GPSLatitude = value
        End Set
    End Property


    <[ReadOnly](True)>
    <DefaultValue("")>
    <Category("GPS position")>
    <Description("Indicates whether the longitude is east or west longitude. ASCII 'E' indicates east longitude, and 'W' is west longitude.")>
    Public Property GPSLongitudeRef() As String
        Get
            Return m_GPSInfo_GPSLongitudeRef
        End Get
        Set(value As String)
            m_GPSInfo_GPSLongitudeRef = value
        End Set
    End Property


    <[ReadOnly](True)>
    <DefaultValue("")>
    <Category("GPS position")>
    <Description("Indicates the longitude. The longitude is expressed as three RATIONAL values giving the degrees, minutes, and seconds, respectively. When degrees, minutes and seconds are expressed, the format is ddd/1,mm/1,ss/1. When degrees and minutes are used and, for example, fractions of minutes are given up to two decimal places, the format is ddd/1,mmmm/100,0/1.")>
    Public Property GPSLongitude() As Double
        Get
            Return m_GPSInfo_GPSLongitude
        End Get
        Set(value As Double)
            m_GPSInfo_GPSLongitude = value
        End Set
    End Property

    ''' <summary>
    ''' The grid treats True as the default here, but the field starts as False, so until it is set
    ''' the grid shows it as differing from the default.
    ''' </summary>
    <[ReadOnly](False)>
    <DefaultValue(True)>
    <Category("Viewers")>
    <Description("Whether to show this image in a panorama viewer rather than as a normal flat image. This may be specified based on user preferences or by the stitching software. The application displaying or ingesting the image may choose to ignore this.")>
    Public Property UsePanoramaViewer As Boolean
        Get
            Return m_UsePanoramaViewer
        End Get
        Set(value As Boolean)
            m_UsePanoramaViewer = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue("")>
    <Category("Software info")>
    <Description("If capture was done using an application on a mobile device, such as an Android phone, the name of the application that was used (such as 'Photo Sphere'). This should be left blank if source images were captured manually, such as by using a DSLR on a tripod.")>
    Public Property CaptureSoftware As String
        Get
            Return m_CaptureSoftware
        End Get
        Set(value As String)
            m_CaptureSoftware = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue("")>
    <Category("Software info")>
    <Description("The software that was used to create the final panorama. This may sometimes be the same value as that of  GPano:CaptureSoftware.")>
    Public Property StitchingSoftware As String
        Get
            Return m_StitchingSoftware
        End Get
        Set(value As String)
            m_StitchingSoftware = value
        End Set
    End Property


    ''' <summary>
    ''' Nested converter used by ProjectionType. It adds a drop-down of standard values while still
    ''' converting plain text like any StringConverter.
    ''' </summary>
    Public Class ProjectionTypeConverter
        Inherits StringConverter

        ' Overrides the GetStandardValuesSupported method of TypeConverter to indicate that this 
        ' object supports a standard set of values that can be picked from a list.
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            ' Returning True makes the grid offer a drop-down list for the property.
            Return True
        End Function 'GetStandardValuesSupported


        ' Overrides the GetStandardValues method of TypeConverter to provide the items for the list.
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            ' The list holds one entry. GetStandardValuesExclusive is not overridden, so the base
            ' returns False and the user can still type any other text, which ProjectionType
            ' stores unchanged.
            Dim list As String() = New String(0) {"equirectangular"}
            Return New StandardValuesCollection(list)
        End Function 'GetStandardValues
    End Class


    ''' <summary>
    ''' The setter does no check against the converter's list. Whatever string the grid accepts goes
    ''' straight into the entry that GetPZByID builds.
    ''' </summary>
    <Description("Projection type used in the image file. Google products currently support the value equirectangular.")>
    <TypeConverter(GetType(ProjectionTypeConverter))>
    <[ReadOnly](False)>
    <Category("Software info")>
    Public Property ProjectionType As String
        Get
            Return m_ProjectionType
        End Get
        Set(value As String)
            m_ProjectionType = value
        End Set
    End Property

    ''' <summary>
    ''' The image size properties have no range checks. Any Integer, including a negative one, is
    ''' stored and later sent as its ToString text, so 4096 becomes "4096".
    ''' </summary>
    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Original width in pixels of the image (equal to the actual image’s width for unedited images).")>
    Public Property CroppedAreaImageWidthPixels As Integer
        Get
            Return m_CroppedAreaImageWidthPixels
        End Get
        Set(value As Integer)
            m_CroppedAreaImageWidthPixels = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Original height in pixels of the image (equal to the actual image’s height for unedited images).")>
    Public Property CroppedAreaImageHeightPixels As Integer
        Get
            Return m_CroppedAreaImageHeightPixels
        End Get
        Set(value As Integer)
            m_CroppedAreaImageHeightPixels = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Original full panorama width from which the image was cropped. Or, if only a partial panorama was captured, this specifies the width of what the full panorama would have been.")>
    Public Property FullPanoWidthPixels As Integer
        Get
            Return m_FullPanoWidthPixels
        End Get
        Set(value As Integer)
            m_FullPanoWidthPixels = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Original full panorama height from which the image was cropped. Or, if only a partial panorama was captured, this specifies the height of what the full panorama would have been.")>
    Public Property FullPanoHeightPixels As Integer
        Get
            Return m_FullPanoHeightPixels
        End Get
        Set(value As Integer)
            m_FullPanoHeightPixels = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Column where the left edge of the image was cropped from the full sized panorama.")>
    Public Property CroppedAreaLeftPixels As Integer
        Get
            Return m_CroppedAreaLeftPixels
        End Get
        Set(value As Integer)
            m_CroppedAreaLeftPixels = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Image size")>
    <Description("Row where the top edge of the image was cropped from the full sized panorama.")>
    Public Property CroppedAreaTopPixels As Integer
        Get
            Return m_CroppedAreaTopPixels
        End Get
        Set(value As Integer)
            m_CroppedAreaTopPixels = value
        End Set
    End Property

    ''' <summary>
    ''' The range of 0 to under 360 appears only in the help text. The setter stores any Decimal.
    ''' </summary>
    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Angle")>
    <Description("Compass heading, measured in degrees, for the center the image. Value must be >= 0 and < 360.")>
    Public Property PoseHeadingDegrees As Decimal
        Get
            ' CDec parses with the current culture. For example, 12.5 set under a comma-decimal
            ' culture is stored as "12,5" and read back here as 12.5. The round trip holds only
            ' while the culture stays the same between set and get.
            Return CDec(m_PoseHeadingDegrees)
        End Get
        Set(value As Decimal)
            ' CStr formats with the current culture, so the stored text depends on the thread's
            ' culture at the moment of setting.
            m_PoseHeadingDegrees = CStr(value)
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Angle")>
    <Description("Pitch, measured in degrees, for the center in the image. Value must be >= -90 and <= 90.")>
    Public Property PosePitchDegrees As Decimal
        Get
            Return CDec(m_PosePitchDegrees)
        End Get
        Set(value As Decimal)
            m_PosePitchDegrees = CStr(value)
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Angle")>
    <Description("Roll, measured in degrees, of the image where level with the horizon is 0. Value must be > -180 and <= 180.")>
    Public Property PoseRollDegrees As Decimal
        Get
            Return CDec(m_PoseRollDegrees)
        End Get
        Set(value As Decimal)
            m_PoseRollDegrees = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' These angles go to and from their Decimal field with no culture step. Their text form is
    ''' made only in GetPZByID.
    ''' </summary>
    <[ReadOnly](False)>
    <DefaultValue("")>
    <Category("Angle")>
    <Description("The heading angle of the initial view in degrees.")>
    Public Property InitialViewHeadingDegrees As Decimal
        Get
            Return m_InitialViewHeadingDegrees
        End Get
        Set(value As Decimal)
            m_InitialViewHeadingDegrees = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue("")>
    <Category("Angle")>
    <Description("The pitch angle of the initial view in degrees.")>
    Public Property InitialViewPitchDegrees As Decimal
        Get
            Return m_InitialViewPitchDegrees
        End Get
        Set(value As Decimal)
            m_InitialViewPitchDegrees = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Angle")>
    <Description("The roll angle of the initial view in degrees.")>
    Public Property InitialViewRollDegrees As Decimal
        Get
            Return m_InitialViewRollDegrees
        End Get
        Set(value As Decimal)
            m_InitialViewRollDegrees = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(0)>
    <Category("Angle")>
    <Description("The initial horizontal field of view that the viewer should display (in degrees). This is similar to a zoom level.")>
    Public Property InitialHorizontalFOVDegrees As Decimal
        Get
            Return m_InitialHorizontalFOVDegrees
        End Get
        Set(value As Decimal)
            m_InitialHorizontalFOVDegrees = value
        End Set
    End Property

    ''' <summary>
    ''' The date is stored as is and later handed to PopisZmen as a Date object, not as text as the
    ''' numeric values are.
    ''' </summary>
    <[ReadOnly](False)>
    <TypeConverter(GetType(Date))>
    <Category("Date info")>
    <Description("Date and time for the first image created in the panorama.")>
    Public Property FirstPhotoDate As Date
        Get
            Return m_FirstPhotoDate
        End Get
        Set(value As Date)
            m_FirstPhotoDate = value
        End Set
    End Property

    <[ReadOnly](False)>
    <TypeConverter(GetType(Date))>
    <Category("Date info")>
    <Description("Date and time for the last image created in the panorama.")>
    Public Property LastPhotoDate As Date
        Get
            Return m_LastPhotoDate
        End Get
        Set(value As Date)
            m_LastPhotoDate = value
        End Set
    End Property

    ''' <summary>
    ''' The grid treats 1 as the default, but the field starts at 0 until set.
    ''' </summary>
    <[ReadOnly](False)>
    <DefaultValue(1)>
    <Category("Photo info")>
    <Description("Number of source images used to create the panorama")>
    Public Property SourcePhotosCount As Integer
        Get
            Return m_SourcePhotosCount
        End Get
        Set(value As Integer)
            m_SourcePhotosCount = value
        End Set
    End Property

    <[ReadOnly](False)>
    <DefaultValue(False)>
    <Category("Photo info")>
    <Description("When individual source photographs were captured, whether or not the camera’s exposure setting was locked.")>
    Public Property ExposureLockUsed As Boolean
        Get
            Return m_ExposureLockUsed
        End Get
        Set(value As Boolean)
            m_ExposureLockUsed = value
        End Set
    End Property
    ''' <summary>
    ''' This order, not the enum's, sets the order of the list GetAllPZ returns: the four GPS IDs,
    ''' then 449 to 452, then the image sizes 464 to 469, then 453 to 463. Each of the 25 GPanoEnum
    ''' values appears exactly once.
    ''' </summary>
    Dim SeznamID() As Integer = {130, 131, 132, 133, 449, 450, 451, 452, 464, 465, 466, 467, 468, 469, 453, 454, 455, 456, 457, 458, 459, 460, 461, 462, 463}

    ''' <summary>
    ''' Builds one change entry per ID in SeznamID. An exception in any lookup skips only that ID and
    ''' is swallowed. The caller then gets the entries for all other IDs: if the lookup for 449 fails,
    ''' the list lacks just that entry.
    ''' </summary>
    Public Function GetAllPZ() As ArrayList
        ' The list starts empty. If every lookup fails, an empty ArrayList is returned rather than
        ' Nothing.
        Dim arr As New ArrayList
        Dim ID As Integer
        For Each ID In SeznamID
            Try
                ' DirectCast turns the Integer into the enum with no check. An ID not defined in
                ' GPanoEnum would still reach GetPZByID, match no Case and carry Nothing as its
                ' value.
                arr.Add(GetPZByID(DirectCast(ID, GPanoEnum)))
            Catch ex As Exception

            End Try
        Next
        Return arr
    End Function
    Private Function GetPZByID(ByVal ID As GPanoEnum) As EXIFeditor.PopisZmen
        Dim popis As EXIFeditor.PopisZmen
        Dim MDXMLpopis As MDXMLclass.metadataRow
        Dim neco As Object
        ' Takes the first matching row. An ID with no row throws here, before the Select runs, and
        ' GetAllPZ then skips that ID.
        MDXMLpopis = funkce.MDXML.Get_Metadata_DataByID(CInt(ID))(0)
        ' Every GPanoEnum member has a Case below, so for a defined ID neco stays Nothing only
        ' when the property itself returns Nothing, such as a string that was never set.
        popis = Nothing
        neco = Nothing
        ' Each Case reads the public property rather than the field, so the Pose values pass
        ' through their culture-dependent parse before being formatted again.
        Select Case ID
            Case GPanoEnum.CaptureSoftware
                neco = CaptureSoftware
            Case GPanoEnum.CroppedAreaImageHeightPixels
                ' Numbers and Booleans are sent as text. Angles are formatted with the invariant
                ' culture (12.5 stays "12.5"), and Boolean gives "True"/"False".
                neco = CroppedAreaImageHeightPixels.ToString
            Case GPanoEnum.CroppedAreaImageWidthPixels
                neco = CroppedAreaImageWidthPixels.ToString
            Case GPanoEnum.CroppedAreaLeftPixels
                neco = CroppedAreaLeftPixels.ToString
            Case GPanoEnum.CroppedAreaTopPixels
                neco = CroppedAreaTopPixels.ToString
            Case GPanoEnum.ExposureLockUsed
                neco = ExposureLockUsed.ToString
            Case GPanoEnum.FirstPhotoDate
                ' The Date goes as an object; a FirstPhotoDate that was never set sends
                ' Date.MinValue.
                neco = FirstPhotoDate
            Case GPanoEnum.FullPanoHeightPixels
                neco = FullPanoHeightPixels.ToString
            Case GPanoEnum.FullPanoWidthPixels
                neco = FullPanoWidthPixels.ToString
            Case GPanoEnum.GPSLatitude
                ' The Double is handed to Metadata.GetGPSObject, and its result becomes the value.
                ' The N/S or E/W letter is sent as its own entry under ID 130 or 132.
                neco = EXIFeditor.Metadata.GetGPSObject(GPSLatitude)
            Case GPanoEnum.GPSLatitudeRef
                neco = GPSLatitudeRef
            Case GPanoEnum.GPSLongitude
                neco = EXIFeditor.Metadata.GetGPSObject(GPSLongitude)
            Case GPanoEnum.GPSLongitudeRef
                neco = GPSLongitudeRef
            Case GPanoEnum.InitialHorizontalFOVDegrees
                neco = InitialHorizontalFOVDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.InitialViewHeadingDegrees
                neco = InitialViewHeadingDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.InitialViewPitchDegrees
                neco = InitialViewPitchDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.InitialViewRollDegrees
                neco = InitialViewRollDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.LastPhotoDate
                ' Like FirstPhotoDate, this is passed as a Date object with no formatting.
                neco = LastPhotoDate
            Case GPanoEnum.PoseHeadingDegrees
                neco = PoseHeadingDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.PosePitchDegrees
                neco = PosePitchDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.PoseRollDegrees
                neco = PoseRollDegrees.ToString(CultureInfo.InvariantCulture)
            Case GPanoEnum.ProjectionType
                neco = ProjectionType
            Case GPanoEnum.SourcePhotosCount
                ' Integers use ToString with no format, so 12 becomes "12".
                neco = SourcePhotosCount.ToString
            Case GPanoEnum.StitchingSoftware
                neco = StitchingSoftware
            Case GPanoEnum.UsePanoramaViewer
                neco = UsePanoramaViewer.ToString
        End Select

        ' The name joins TagClass, a dot and TagName, so a row with TagClass "A" and TagName "B"
        ' gives "A.B". The tag number and type come from the same row, the value comes from neco,
        ' and the fourth and sixth arguments are Nothing.
        popis = New EXIFeditor.PopisZmen(MDXMLpopis.Tag, MDXMLpopis.TagClass & "." & MDXMLpopis.TagName, MDXMLpopis.TagType, Nothing, neco, Nothing)

        Return popis
    End Function


End Class
