''' <summary>
''' Expands brace-delimited placeholders such as {FILENAME}, {YEAR} or {EXIFMODEL} in a text into
''' file properties, parts of the current date and time, or EXIF values of an image. The constructor
''' parses three constant lists into MakraAll. GetStringValue then walks that table and replaces
''' each name found in the text with the value GetHodnota computes. The two methods share mFilename:
''' GetStringValue stores the target file there before the loop, and GetHodnota falls back to the
''' application's current file when it is empty. Lookups by name are linear scans of MakraAll, and
''' the lookup and expansion methods swallow exceptions and fall back to default values.
''' </summary>
Public Class AF_macros

    ''' <summary>
    ''' Keyed by the numeric string from the constant lists ("0" to "16", "30" to "40"), with a
    ''' Makro as each value; Hashtable enumeration does not follow insertion or numeric order.
    ''' </summary>
    Public MakraAll As New Hashtable

    ''' <summary>
    ''' Target file for the current expansion; reset on every GetStringValue call and possibly
    ''' filled by GetHodnota with the current file.
    ''' </summary>
    Private mFilename As String

    Public Structure MakraStructure
        Public index As Integer
        Public Typ As TypMakra
        Public Nazev As String
        Public Hodnota As String
    End Structure

    ''' <summary>
    ''' Each entry is number=name, separated by semicolons, and the number must equal the MakraNames
    ''' value because the constructor casts it to that enum, e.g. "3={FILESIZE_KB}" gives key "3"
    ''' and MakraNames.FILESIZE_KB; a repeated number would make Hashtable.Add throw in the
    ''' constructor.
    ''' </summary>
    Private Const SeznamMakerFile As String = "0={FILENAME};1={FILEPATH};2={FILESIZE_BYTES};3={FILESIZE_KB};4={FILESIZE_MB};" &
        "5={DATECREATED};6={DATEMODIFIED};7={DATELASTACCESS}"
    Private Const SeznamMakerDate As String = "8={NOW};9={YEAR};10={MONTH};11={DAY};12={HOUR};13={MINUTE};14={DAYOFWEEK};15={DAYOFYEAR};16={TIME}"
    ''' <summary>
    ''' EXIF numbers start at 30 to match EXIFDATECREATED = 30 in MakraNames.
    ''' </summary>
    Private Const SeznamMakerEXIF As String = "30={EXIFDATECREATED};31={EXIFMODEL};32={EXIFMAKE};33={EXIFDESCRIPTION};34={EXIFAPERTURE};35={EXIFEXPOSURE};36={EXIFISO};37={EXIFFOCALLENGTH};38={EXIFIMAGEWIDTH};39={EXIFIMAGELENGTH};40={EXIFSOFTWARE}"

    Public Enum TypMakra
        FileTyp
        DateTyp
        EXIFTyp
    End Enum
    ''' <summary>
    ''' Definice názvu maker
    ''' </summary>
    Public Enum MakraNames
        FILENAME
        FILEPATH
        FILESIZE_BYTES
        FILESIZE_KB
        FILESIZE_MB
        DATECREATED
        DATEMODIFIED
        DATELASTACCESS
        NOW
        YEAR
        MONTH
        DAY
        HOUR
        MINUTE
        DAYOFWEEK
        DAYOFYEAR
        TIME
        ''' <summary>
        ''' The explicit 30 keeps the EXIF members aligned with SeznamMakerEXIF; the members after
        ''' it count up to EXIFSOFTWARE = 40.
        ''' </summary>
        EXIFDATECREATED = 30
        EXIFMODEL
        EXIFMAKE
        EXIFDESCRIPTION
        EXIFAPERTURE
        EXIFEXPOSURE
        EXIFISO
        EXIFFOCALLENGTH
        EXIFIMAGEWIDTH
        EXIFIMAGELENGTH
        EXIFSOFTWARE
    End Enum

    ''' <summary>
    ''' Read-only description of one macro: its enum id, its group and the braced name that is
    ''' searched for in text.
    ''' </summary>
    Public Class Makro
        Private mTyp As TypMakra = TypMakra.FileTyp
        Private miNazev As MakraNames
        Private mNazev As String = ""

        Public Sub New(ByVal iNazev As MakraNames, ByVal Typ As TypMakra, ByVal Nazev As String)
            mTyp = Typ
            miNazev = iNazev
            mNazev = Nazev
        End Sub
        Public ReadOnly Property Typ() As TypMakra
            Get
                Return mTyp
            End Get
        End Property
        Public ReadOnly Property iNazev() As MakraNames
            Get
                Return miNazev
            End Get
        End Property

        Public ReadOnly Property Nazev() As String
            Get
                Return mNazev
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Splits each list on ';' and then on '='; the group comes from the list an entry sits in, not
    ''' from its number.
    ''' </summary>
    Public Sub New()
        For Each Polozka As String In SeznamMakerFile.Split(";"c)
            MakraAll.Add(Polozka.Split("="c)(0), New Makro(CType(CInt(Polozka.Split("="c)(0)), MakraNames), TypMakra.FileTyp, Polozka.Split("="c)(1)))
        Next
        For Each Polozka As String In SeznamMakerDate.Split(";"c)
            MakraAll.Add(Polozka.Split("="c)(0), New Makro(CType(CInt(Polozka.Split("="c)(0)), MakraNames), TypMakra.DateTyp, Polozka.Split("="c)(1)))
        Next
        For Each Polozka As String In SeznamMakerEXIF.Split(";"c)
            MakraAll.Add(Polozka.Split("="c)(0), New Makro(CType(CInt(Polozka.Split("="c)(0)), MakraNames), TypMakra.EXIFTyp, Polozka.Split("="c)(1)))
        Next
    End Sub

    ''' <summary>
    ''' Checks only the first macro with this exact name; an unknown name ends the loop and returns
    ''' False, the Boolean default.
    ''' </summary>
    Private Function isMacroTypeof(ByVal MacroName As String, ByVal Typ As TypMakra) As Boolean
        Try
            For Each Prvek As Makro In MakraAll.Values
                If Prvek.Nazev = MacroName Then
                    Return Prvek.Typ.Equals(Typ)
                End If
            Next
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when no macro has that name, which GetHodnota relies on being caught by its
    ''' own handler.
    ''' </summary>
    Private Function GetMakroByName(ByVal MacroName As String) As Makro
        Dim tmpMyMacro As Makro = Nothing
        Try
            For Each Prvek As Makro In MakraAll.Values
                If Prvek.Nazev = MacroName Then
                    Return Prvek
                End If
            Next
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' An unknown name yields FileTyp, the enum's zero default, so a caller cannot tell it apart
    ''' from a real file macro.
    ''' </summary>
    Private Function GetMacroType(ByVal MacroName As String) As TypMakra
        Dim mtTmp As TypMakra = TypMakra.FileTyp
        Try
            For Each Prvek As Makro In MakraAll.Values
                If Prvek.Nazev = MacroName Then
                    Return Prvek.Typ
                End If
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Vrací seznam maker daného typu (FILE,EXIF,DATE)
    ''' </summary>
    ''' <param name="Typ">MakraTyp</param>
    Public Function GetMacroListByType(ByVal Typ As AF_macros.TypMakra) As ArrayList
        ' Collects braced names, e.g. {NOW} through {TIME} for DateTyp, in Hashtable order rather
        ' than numeric order.
        Dim tmpList As New ArrayList
        Try
            For Each Prvek As AF_macros.Makro In MakraAll.Values
                If Prvek.Typ = Typ Then
                    tmpList.Add(Prvek.Nazev)
                End If
            Next
        Catch ex As Exception

        End Try
        Return tmpList
    End Function

    ''' <summary>
    ''' Maps a group to its message text by IDs 105, 106 and 117; any other value returns an empty
    ''' string.
    ''' </summary>
    Public Function GetTypeString(ByVal TYP As AF_macros.TypMakra) As String
        Dim tmp As String = ""
        Select Case TYP
            Case AF_macros.TypMakra.FileTyp
                tmp = funkce.MDXML.Get_MessagesByID(105, "")
            Case AF_macros.TypMakra.DateTyp
                tmp = funkce.MDXML.Get_MessagesByID(106, "")
            Case AF_macros.TypMakra.EXIFTyp
                tmp = funkce.MDXML.Get_MessagesByID(117, "")

        End Select
        Return tmp
    End Function

    ''' <summary>
    ''' Vratí řetězec se všema makrama převedeno na hodnoty
    ''' </summary>
    ''' <param name="MacroText">Řetězec s makrama</param>
    Public Function GetStringValue(ByVal MacroText As String, Optional ByVal Filename As String = "") As String
        Dim tmpMacroTextStringNew As String = MacroText
        Dim tmpMacroText As String = ""
        Try
            ' Stored before the loop so every GetHodnota call sees the same file; an empty
            ' argument leaves the choice of file to GetHodnota.
            mFilename = Filename
            For Each Prvek As Makro In MakraAll.Values
                ' The braces keep names from overlapping, so {DAY} never matches inside
                ' {DAYOFWEEK} and the order of replacement does not matter; Replace changes every
                ' occurrence, so GetHodnota runs once per distinct macro.
                If tmpMacroTextStringNew.Contains(Prvek.Nazev) Then
                    tmpMacroTextStringNew = tmpMacroTextStringNew.Replace(Prvek.Nazev, GetHodnota(Prvek.Nazev))
                End If

            Next
        Catch ex As Exception

        End Try
        Return tmpMacroTextStringNew
    End Function

    ''' <summary>
    ''' Vratí hodnotu maky
    ''' </summary>
    ''' <param name="MacroName">Název makra</param>
    ''' <returns>Hodnota makra string</returns>
    Private Function GetHodnota(ByVal MacroName As String) As String
        Dim tmpValue As String = ""
        Dim tmpHfilename As System.IO.FileInfo = Nothing
        Dim mkrTyp As TypMakra = GetMacroType(MacroName)
        Dim mk As Makro = Nothing
        Dim Metadata As EXIFeditor.Metadata = Nothing
        Try
            mk = GetMakroByName(MacroName)

            ' The fallback is written back into mFilename, so later macros in the same expansion
            ' reuse it.
            If mFilename = "" Then
                mFilename = funkce.GetCurrentFileName
            End If

            ' Without a file, only date macros can be computed; the other macros return their own
            ' name, so the placeholder stays unchanged in the text.
            If mFilename = "" And Not mkrTyp = TypMakra.DateTyp Then Return MacroName

            If mFilename <> "" Then tmpHfilename = New System.IO.FileInfo(mFilename)

            ' Metadata is read again for each EXIF macro, so a text with three different EXIF
            ' macros reads the file three times.
            If mk.Typ = TypMakra.EXIFTyp Then
                Metadata = New EXIFeditor.Metadata(mFilename)
                Metadata.ReadAllMetadata()
            End If

            ' Any exception in a case, such as reading Length of a missing file, is caught below
            ' and leaves the value empty.
            Select Case mk.iNazev
                ''Vlastnosti souboru
                Case MakraNames.FILENAME ''NAME
                    tmpValue = tmpHfilename.Name
                Case MakraNames.FILEPATH ''PATH
                    tmpValue = tmpHfilename.DirectoryName
                Case MakraNames.FILESIZE_BYTES ''SIZE BYTES
                    tmpValue = tmpHfilename.Length & " B"
                Case MakraNames.FILESIZE_KB ''SIZE KB
                    ' 1536 bytes give 1536/1024 = 1.5, shown as "1.5 kB"; the decimal separator
                    ' follows the current culture.
                    tmpValue = (Math.Round(tmpHfilename.Length / 1024, 1)) & " kB"
                Case MakraNames.FILESIZE_MB ''SIZE MB
                    ' 3670016 bytes give 3670016/1048576 = 3.5, shown as "3.5 MB"; files under
                    ' about 51 kB show as "0 MB".
                    tmpValue = (Math.Round(tmpHfilename.Length / (1024 * 1024), 1)) & " MB"

                Case MakraNames.DATECREATED ''DATE CREATED
                    ' Date values become text through implicit conversion when assigned to the
                    ' String variable.
                    tmpValue = tmpHfilename.CreationTime
                Case MakraNames.DATEMODIFIED ''DATE MODIFIED
                    tmpValue = tmpHfilename.LastWriteTime
                Case MakraNames.DATELASTACCESS ''DATE LAST ACCESED
                    tmpValue = tmpHfilename.LastAccessTime
                    ''Aktuální časové makra
                Case MakraNames.NOW ''NOW
                    ' Only the date part is returned, in the culture's short format.
                    tmpValue = Now.ToShortDateString
                Case MakraNames.YEAR ''YEAR
                    tmpValue = Now.Year
                Case MakraNames.MONTH ''MONTH
                    tmpValue = Now.Month

                Case MakraNames.DAY '' DAY
                    tmpValue = Now.Day
                Case MakraNames.HOUR '' HOUR
                    tmpValue = Now.Hour
                Case MakraNames.MINUTE ' MINUTE
                    tmpValue = Now.Minute
                Case MakraNames.DAYOFWEEK '' DAY OF WEEK
                    tmpValue = Now.DayOfWeek
                Case MakraNames.DAYOFYEAR '' DAY OF YEAR
                    tmpValue = Now.DayOfYear
                Case MakraNames.TIME '' TIME HH:MM:SS
                    tmpValue = Now.ToShortTimeString
                    ''EXIF
                Case MakraNames.EXIFDATECREATED '' ImageMetada dates
                    ' Each EXIF case reads one tag by key from the metadata loaded above and turns
                    ' it into text with the shared Metadata.GetStringValue.
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.DateTime"))
                Case MakraNames.EXIFMODEL '' Image model
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.Model"))
                Case MakraNames.EXIFMAKE '' Image MAKE
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.Make"))
                Case MakraNames.EXIFDESCRIPTION '' Image DESCRIPTION
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.ImageDescription"))
                Case MakraNames.EXIFAPERTURE '' Image APERTURE
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Photo.FNumber"))
                Case MakraNames.EXIFEXPOSURE '' Image EXPOSURE TIME
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Photo.ExposureTime"))
                Case MakraNames.EXIFISO '' Image ISO
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Photo.ISOSpeedRatings"))
                Case MakraNames.EXIFFOCALLENGTH '' Image FOCAL LENGTH
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Photo.FocalLength"))
                Case MakraNames.EXIFIMAGEWIDTH '' Image WIDTH
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.ImageWidth"))
                Case MakraNames.EXIFIMAGELENGTH '' Image LENGTH
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.ImageLength"))
                Case MakraNames.EXIFSOFTWARE '' Image SOFTWARE
                    tmpValue = EXIFeditor.Metadata.GetStringValue(Metadata.Item("Image.Software"))
            End Select

        Catch ex As Exception

        End Try
        ' Empty when an exception occurred or the id matched no case.
        Return tmpValue
    End Function
End Class
