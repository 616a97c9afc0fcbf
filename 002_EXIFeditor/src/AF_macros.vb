''' <summary>
''' Třída Makro obsahji vlastnost a funkce pro práci s makry v algoritmické funkci
''' </summary>
Public Class AF_macros
    ''' <summary>
    ''' Holds every macro as a Makro keyed by its number as a string ("0", "30" and so on), not by
    ''' its name. Hashtable enumeration order is not the order of the lists below, so any loop over
    ''' Values sees macros in no fixed order.
    ''' </summary>
    Public MakraAll As Hashtable = New Hashtable()
    '   SeznamMaker = FileName;Filepath;
    Public Enum MakraNames
        FILENAME = 0
        FILEPATH = 1
        FILESIZE_BYTES = 2
        FILESIZE_KB = 3
        FILESIZE_MB = 4
        DATECREATED = 5
        DATEMODIFIED = 6
        DATELASTACCESS = 7
        NOW = 8
        YEAR = 9
        MONTH = 10
        DAY = 11
        HOUR = 12
        MINUTE = 13
        DAYOFWEEK = 14
        DAYOFYEAR = 15
        TIME = 16
        ''' <summary>
        ''' The EXIF values jump to 30, and 17–29 are not used. Each number here must match the
        ''' number written before the same name in the lists below, because the constructor casts
        ''' that number to this enum.
        ''' </summary>
        EXIFDATECREATED = 30
        EXIFMODEL = 31
        EXIFMAKE = 32
        EXIFDESCRIPTION = 33
        EXIFAPERTURE = 34
        EXIFEXPOSURE = 35
        EXIFISO = 36
        EXIFFOCALLENGTH = 37
        EXIFIMAGEWIDTH = 38
        EXIFIMAGELENGTH = 39
        EXIFSOFTWARE = 40

    End Enum
    ''' <summary>
    ''' Picks which of the three lists a macro came from. It decides whether a file name is needed
    ''' and whether EXIF metadata is read.
    ''' </summary>
    Public Enum TypMakra
        FileTyp
        DateTyp
        EXIFTyp
    End Enum

    Public Structure MakraStructure
        ''' <summary>
        ''' sekvenční pořadí v revolveru
        ''' </summary>
        ''' <remarks>nepotrebuji</remarks>
        Dim index As Integer
        ''' <summary>
        ''' Typ makra, bud FILE, DATE, EXIF
        ''' </summary>
        Dim Typ As TypMakra
        Dim Nazev As String
        Dim Hodnota As String

    End Structure
    ''' <summary>
    ''' Entries are "number={NAME}" separated by ";". The braced text is what GetStringValue
    ''' searches for in user text, and the number becomes both the hashtable key and the MakraNames
    ''' value.
    ''' </summary>
    Private Const SeznamMakerFile = "0={FILENAME};1={FILEPATH};2={FILESIZE_BYTES};3={FILESIZE_KB};4={FILESIZE_MB};5={DATECREATED};6={DATEMODIFIED};7={DATELASTACCESS}"
    Private Const SeznamMakerDate = "8={NOW};9={YEAR};10={MONTH};11={DAY};12={HOUR};13={MINUTE};14={DAYOFWEEK};15={DAYOFYEAR};16={TIME}"
    Private Const SeznamMakerEXIF = "30={EXIFDATECREATED};31={EXIFMODEL};32={EXIFMAKE};33={EXIFDESCRIPTION};34={EXIFAPERTURE};35={EXIFEXPOSURE};36={EXIFISO};37={EXIFFOCALLENGTH};38={EXIFIMAGEWIDTH};39={EXIFIMAGELENGTH};40={EXIFSOFTWARE}"
    Public Sub New()

        'record for File
        For Each item As String In SeznamMakerFile.Split(";")
            ' Add throws on a repeated key, so numbers must be unique across all three lists, not
            ' only within one.
            MakraAll.Add(item.Split("=")(0), New Makro(CType(CInt(item.Split("=")(0)), MakraNames), TypMakra.FileTyp, item.Split("=")(1)))
        Next

        'record for Date
        For Each item As String In SeznamMakerDate.Split(";")
            MakraAll.Add(item.Split("=")(0), New Makro(CType(CInt(item.Split("=")(0)), MakraNames), TypMakra.DateTyp, item.Split("=")(1)))
        Next
        'record for EXIF
        For Each item As String In SeznamMakerEXIF.Split(";")
            MakraAll.Add(item.Split("=")(0), New Makro(CType(CInt(item.Split("=")(0)), MakraNames), TypMakra.EXIFTyp, item.Split("=")(1)))
        Next



    End Sub
    ''' <summary>
    ''' Scans all macros by their braced name and compares the type of the first match. An unknown
    ''' name, or any exception, gives False.
    ''' </summary>
    Private Function isMacroTypeof(MacroName As String, Typ As TypMakra) As Boolean
        Try
            For Each item As Makro In MakraAll.Values
                If item.Nazev = MacroName Then
                    Return item.Typ.Equals(Typ)
                End If
            Next

        Catch ex As Exception

        End Try
        Return False

    End Function
    ''' <summary>
    ''' Same name scan, returning the Makro itself, or Nothing when no macro has that name.
    ''' </summary>
    Private Function GetMakroByName(MacroName As String) As Makro
        Try
            For Each item As Makro In MakraAll.Values
                If item.Nazev = MacroName Then
                    Return item
                End If
            Next

        Catch ex As Exception
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' An unknown name falls back to FileTyp. That makes GetHodnota treat it as needing a file.
    ''' </summary>
    Private Function GetMacroType(MacroName As String) As TypMakra
        Try
            For Each item As Makro In MakraAll.Values
                If item.Nazev = MacroName Then
                    Return item.Typ
                End If
            Next

        Catch ex As Exception

        End Try
        Return TypMakra.FileTyp
    End Function
    ''' <summary>
    ''' Returns the braced names, for example "{YEAR}", for one type. Their order follows the
    ''' hashtable, not the constant list, and an empty list means no macro of that type.
    ''' </summary>
    Public Function GetMacroListByType(Typ As TypMakra) As ArrayList
        Dim mList As New ArrayList
        Try

            For Each item As Makro In MakraAll.Values
                If item.Typ = Typ Then
                    mList.Add(item.Nazev)
                End If
            Next

        Catch ex As Exception

        End Try
        Return mList
    End Function
    ''' <summary>
    ''' Each caption comes from funkce.MDXML by message id, with the English text as the default. A
    ''' value outside the three types returns "".
    ''' </summary>
    Public Function GetTypeString(TYP As TypMakra) As String
        Dim str As String = ""
        Select Case TYP
            Case TypMakra.FileTyp
                str = funkce.MDXML.Get_MessagesByID(105, "File")
            Case TypMakra.DateTyp
                str = funkce.MDXML.Get_MessagesByID(106, "Date/Time")
            Case TypMakra.EXIFTyp
                str = funkce.MDXML.Get_MessagesByID(117, "EXIF")

        End Select
        Return str
    End Function

    ''' <summary>
    ''' ota makar a navratova hodnota je prevedeni makra na hodnotu
    ''' </summary>
    Public Function GetStringValue(MacroText As String, Optional Filename As String = "") As String
        Dim str As String = MacroText
        Dim result As String = ""
        Try
            ' Must be set before the loop, because GetHodnota reads mFilename rather than taking a
            ' parameter. An empty Filename lets GetHodnota fall back to funkce.GetCurrentFileName.
            mFilename = Filename

            For Each item As Makro In MakraAll.Values
                If str.Contains(item.Nazev) Then
                    str = str.Replace(item.Nazev, GetHodnota(item.Nazev))
                End If

            Next

        Catch ex As Exception

        End Try
        Return str
    End Function
    ''' <summary>
    ''' State shared between GetStringValue and GetHodnota. It is valid only during one
    ''' GetStringValue call, which resets it each time.
    ''' </summary>
    Private mFilename As String
    Private Function GetHodnota(MacroName As String) As String
        Dim result As String = ""
        ' Read before mMakro so the no-file check below can run. An unknown name gives FileTyp
        ' here, and mMakro stays Nothing.
        Dim typ As TypMakra = GetMacroType(MacroName)
        Dim mMakro As Makro = Nothing
        Dim mFileInfo As IO.FileInfo = Nothing
        Dim metadata As EXIFeditor.Metadata = Nothing
        Try

            mMakro = GetMakroByName(MacroName)
            If mFilename = "" Then mFilename = funkce.GetCurrentFileName

            ' With no file at all, every file and EXIF macro returns its own braced name. Replace
            ' then leaves that part of the text unchanged, and only date macros are filled in.
            If mFilename = "" And typ <> TypMakra.DateTyp Then
                Return MacroName
            End If
            ' FileInfo is only built when a name exists. Date macros without a file never touch
            ' mFileInfo.
            If mFilename <> "" Then mFileInfo = New IO.FileInfo(mFilename)

            ' Metadata is opened and fully read again for every EXIF macro found in the text.
            ' Three EXIF macros mean three reads of the same file.
            If mMakro.Typ = TypMakra.EXIFTyp Then
                metadata = New EXIFeditor.Metadata(mFilename)
                metadata.ReadAllMetadata()
            End If

            ' Dispatches on the enum number stored in the Makro, not on its braced name.
            Select Case mMakro.iNazev
                'FILE
                Case MakraNames.FILENAME
                    result = mFileInfo.Name
                Case MakraNames.FILEPATH
                    result = mFileInfo.DirectoryName
                Case MakraNames.FILESIZE_BYTES
                    result = mFileInfo.Length & " B"
                Case MakraNames.FILESIZE_KB
                    ' Rounded to one decimal. For example, 2560 / 1024 = 2.5 gives "2.5 kB", with
                    ' the decimal separator taken from the current culture.
                    result = Math.Round(mFileInfo.Length / 1024, 1) & " kB"
                Case MakraNames.FILESIZE_MB
                    ' For example, 1572864 / 1048576 = 1.5 gives "1.5 MB". Files under about 52 kB
                    ' round to "0 MB".
                    result = Math.Round(mFileInfo.Length / (1024 * 1024), 1) & " MB"
                Case MakraNames.DATECREATED
                    ' The DateTime is converted to text in the current culture's format, and the
                    ' two cases after this one do the same.
                    result = mFileInfo.CreationTime
                Case MakraNames.DATEMODIFIED
                    result = mFileInfo.LastWriteTime
                Case MakraNames.DATELASTACCESS
                    result = mFileInfo.LastAccessTime
                    'DATE
                Case MakraNames.NOW
                    result = Now.ToShortDateString
                Case MakraNames.YEAR
                    result = Now.Year
                Case MakraNames.MONTH
                    result = Now.Month
                Case MakraNames.DAY
                    result = Now.Day
                Case MakraNames.HOUR
                    result = Now.Hour
                Case MakraNames.MINUTE
                    result = Now.Minute
                Case MakraNames.DAYOFWEEK
                    ' The DayOfWeek value becomes its underlying number as text, with Sunday as 0.
                    result = Now.DayOfWeek
                Case MakraNames.DAYOFYEAR
                    result = Now.DayOfYear
                Case MakraNames.TIME
                    result = Now.ToShortTimeString

                    'EXIF
                Case MakraNames.EXIFDATECREATED
                    ' Each EXIF macro reads one "Image." or "Photo." key from the metadata indexer
                    ' and passes it to the shared Metadata.GetStringValue.
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.DateTime"))
                Case MakraNames.EXIFMODEL
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.Model"))
                Case MakraNames.EXIFMAKE
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.Make"))
                Case MakraNames.EXIFDESCRIPTION
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.ImageDescription"))
                Case MakraNames.EXIFAPERTURE
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Photo.FNumber"))
                Case MakraNames.EXIFEXPOSURE
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Photo.ExposureTime"))
                Case MakraNames.EXIFISO
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Photo.ISOSpeedRatings"))
                Case MakraNames.EXIFFOCALLENGTH
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Photo.FocalLength"))
                Case MakraNames.EXIFIMAGEWIDTH
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.ImageWidth"))
                Case MakraNames.EXIFIMAGELENGTH
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.ImageLength"))
                Case MakraNames.EXIFSOFTWARE
                    result = EXIFeditor.Metadata.GetStringValue(metadata("Image.Software"))


            End Select


        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Immutable after construction. GetHodnota relies on type, enum number and braced name staying
    ''' together.
    ''' </summary>
    Public Class Makro
        Private mTyp As TypMakra = TypMakra.FileTyp
        Private miNazev As MakraNames
        Private mNazev As String = ""
        Sub New(iNazev As MakraNames, Typ As TypMakra, Nazev As String)
            mTyp = Typ
            miNazev = iNazev
            mNazev = Nazev
        End Sub
        ReadOnly Property Typ As TypMakra
            Get
                Return mTyp
            End Get
        End Property
        ReadOnly Property iNazev As MakraNames
            Get
                Return miNazev
            End Get
        End Property
        ReadOnly Property Nazev As String
            Get
                Return mNazev
            End Get
        End Property
    End Class

End Class
''' <summary>
''' A list item that shows Text while carrying a separate Hodnota value. Only the constructor stores
''' m_text.
''' </summary>
Public Class ComboboxItem_ex
    Inherits ListViewItem

    Private m_hodnota As String

    Private m_text As String

    Property Hodnota() As String
        Get
            Return m_hodnota
        End Get
        Set(ByVal value As String)
            m_hodnota = value
        End Set
    End Property
    Sub New(Text As String, hodnota As String)
        m_hodnota = hodnota
        m_text = Text
        Me.Text = Text
    End Sub

End Class
Public Class CreateIcon
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr

    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Public Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean

    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean

    End Function

    ''' <summary>
    ''' Fields stay in this order because StructureToPtr copies them into the layout that
    ''' CreateIconIndirect expects.
    ''' </summary>
    Private Structure IconInfo
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

    ''' <summary>
    ''' Builds a Windows cursor from a bitmap with the given hotspot. The same bitmap serves as both
    ''' the mask and the color image.
    ''' </summary>
    Public Shared Function CreateCursor(ByVal bmp As Bitmap, ByVal xHotspot As Integer, ByVal yHotspot As Integer) As Cursor
        Dim tmp As New IconInfo()
        tmp.xHotspot = xHotspot
        tmp.yHotspot = yHotspot
        ' False makes CreateIconIndirect produce a cursor rather than an icon, so the hotspot
        ' values are used.
        tmp.fIcon = False
        tmp.hbmMask = bmp.GetHbitmap()
        tmp.hbmColor = bmp.GetHbitmap()

        ' The structure is copied into unmanaged memory because CreateIconIndirect takes a
        ' pointer. That memory is freed right after the call.
        Dim ptr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(tmp))
        System.Runtime.InteropServices.Marshal.StructureToPtr(tmp, ptr, True)
        Dim cursorPtr As IntPtr = CreateIconIndirect(ptr)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr)

        ' The two GDI bitmaps from GetHbitmap are deleted here, since nothing else refers to them
        ' after CreateIconIndirect.
        DeleteObject(tmp.hbmMask)
        DeleteObject(tmp.hbmColor)

        ' Wraps the native handle returned by CreateIconIndirect as a managed Cursor.
        Return New Cursor(cursorPtr)
    End Function
End Class
