' Runs a console tool that edits photo metadata in batches. Main parses the command line into the
' shared args object, sets the TIFF compression choice and then runs one command routine: applying
' a SOAP modification list, GPX geotagging, metadata cleaning, tag listing or copying metadata
' between two folder trees. Each photo-processing command gathers its photos through
' GetPhotoFiles, which splits the path with GetFolderAndMask and honours the SUB switch. The
' module-level fields args, SeznamZmenCMD, SeznamSouboru, MData and TIFFCompression are state
' shared between routines, so Main must set args and call GetTIFFCompValue before any command
' runs. Console output goes through DisplayColoredText, which turns caret colour codes embedded in
' strings into console colours.
Option Explicit On
Option Strict On

Imports System.IO
Imports MDXMLclass
Imports ArgumentsClass.Arguments
Imports Arguments
Imports funkce
Imports ExifData
Imports MetaEditor


''' <summary>
''' Keeps all state in module-level fields, and Main runs exactly one command routine per process
''' after initialising args.
''' </summary>
Module Module1
#Region "Variables"
    ''' <summary>
    ''' Caret sequences such as ^14 or ^07 are two-digit ConsoleColor numbers consumed by
    ''' DisplayColoredText, and Main replaces {0} with the assembly version; any text added here
    ''' must keep every caret followed by exactly two digits.
    ''' </summary>
    Const HELP = "^14MEcmd - COMMAND-LINE UTILITY FOR BATCH AND LOSSLESS METADATA MODIFICATION IN DIGITAL PHOTOS^07" & vbNewLine _
    & "version {0}, (c) 2011 Contoso Tools" & vbNewLine _
    & "------------------------------------------------------------" & vbNewLine & vbNewLine _
    & "Syntax:  ^15MEcmd^07 ^07[^06-PATH=<path_to_file(s)>^07 [^06-SOAP=<soap_file>^07|^06-GPX=<gpx_file>^07|^06-CLEAN^07] ^06-LIST^07] [^03switches^07]" & vbNewLine & vbNewLine _
    & "^15COMMANDS:^07" & vbNewLine & vbNewLine _
    & " ^06-PATH=<path_to_file(s)>^07" & vbTab & "Full path to directory or single photo file.^07" & vbNewLine _
    & " ^06-SOAP=<soap_file>^07" & vbTab & "A file, created using MetaEditor before. It contains metadata modification list." & vbNewLine _
    & " ^06-GPX=<gpx_file>^07" & vbTab & "A file(s) from your GPS device. It contains tracks and waypoints log. Used for geotagging your photos." & vbNewLine _
    & " ^06-CLEAN^07" & vbTab & "Clean-up metadata from file(s)." & vbNewLine _
    & " ^06-LIST^07" & vbTab & "list all known metadata names." & vbNewLine _
    & vbNewLine & "^15SWITCHES:^07" & vbNewLine & vbNewLine _
    & "^03-SUB^07" & vbTab & "search for photo files in all subdirectories" & vbNewLine _
    & "^03-TIMEZONE=value^07" & vbTab & "use custom timezone offset, value from interval -12 to +14" & vbNewLine _
    & "^03-FORCE^07" & vbTab & "force update geo data in photos" & vbNewLine _
    & "^03-TESTRUN^07" & vbTab & "don't make any changes in photos" & vbNewLine _
    & "^03-TIFFCOMP=[NONE | CCITT3 | CCITT4 | LZW | RLE | ZIP]^07" & vbTab & "TIFF compression method" & vbNewLine _
    & "^03-EXCLUDE=<ID list>^07" & vbTab & "CLEAN exclude switch. Don't clean-up these tags. Tag ID list separated by semicolon. See -LIST command." & vbNewLine _
    & "^03-VERBOSE^07" & vbTab & "show detailed log after each modification" & vbNewLine _
    & vbNewLine & "^15Examples:^15" & vbNewLine & vbNewLine _
    & "^10modifying with SOAP file:^07" & vbNewLine & vbNewLine _
    & "MEcmd RemoveArtistInfo.soap C:\MyDocuments\Photos\image1.jpg" & vbNewLine & vbNewLine _
    & "^10geotagging all photos in folder by single GPX file:^07" & vbNewLine & vbNewLine _
    & "MEcmd 20100312.gpx C:\MyDocuments\Photos\" & vbNewLine & vbNewLine _
    & "More examples: ^02http://www.contoso-tools.example/?ref=MEcmd^07"
    ''' <summary>
    ''' Masks tried one by one when the path names a folder with no file part; GetPhotoFiles splits
    ''' the list on semicolons.
    ''' </summary>
    Const SupportedExtensions = "*.jpg;*.jpeg;*.tif;*.tiff"

    ''' <summary>
    ''' Set once in Main from the command line; every command routine reads its Prikaz, PrikazValue,
    ''' Path or SwitchesList, so none of them may run before Main assigns it.
    ''' </summary>
    Private args As Arguments = Nothing

    ''' <summary>
    ''' Result of splitting a path into the directory to search and the file-name pattern to search
    ''' with; an empty FileMask means the path ended in a directory separator.
    ''' </summary>
    Private Structure FolderAndMask
        Public BaseFolder As String
        Public FileMask As String
    End Structure
    ''' <summary>
    ''' Modification list handed to ZapsatBezRekomprese; DoSoap replaces it with the list read from
    ''' the SOAP file, while CopyTo clears and refills it for each matched photo.
    ''' </summary>
    Public SeznamZmenCMD As ArrayList = New ArrayList
    ''' <summary>
    ''' Photo paths found by GetPhotoFiles for the current command.
    ''' </summary>
    Private SeznamSouboru As ArrayList = New ArrayList
    ''' <summary>
    ''' Hashtable taken from the Metadata object of the photo being processed; DoGeotagging passes
    ''' it to Metadata.ContainsGPS and GetZmenyGPSdata, and CopyTo looks source tags up in it.
    ''' </summary>
    Private MData As Hashtable = New Hashtable
    ''' <summary>
    ''' Compression used when TIFF files are re-encoded or rewritten; GetTIFFCompValue sets it
    ''' before any command runs and falls back to None.
    ''' </summary>
    Private TIFFCompression As System.Windows.Media.Imaging.TiffCompressOption = Windows.Media.Imaging.TiffCompressOption.None
#End Region

    ''' <summary>
    ''' Writes the text character by character, treating each caret as the start of a two-digit
    ''' colour number that is consumed rather than printed. For ^12 the loop steps to the first
    ''' digit, Val("12") gives 12, which is ConsoleColor.Red, and then steps onto the second digit
    ''' so that Next moves past it. A caret followed by fewer than two characters makes Substring
    ''' throw. Colour starts as Gray and is reset at the end, so colours do not carry over to later
    ''' Console.WriteLine calls.
    ''' </summary>
    Private Sub DisplayColoredText(ByVal MyText As String)
        Console.ForegroundColor = ConsoleColor.Gray
        Dim j As Char = Nothing
        For i As Integer = 0 To MyText.Length - 1
            j = MyText.Chars(i)
            If j = "^" Then
                i += 1
                Console.ForegroundColor = CType(Val(MyText.Substring(i, 2)), ConsoleColor)
                i += 1
            Else
                Console.Write(j)
            End If
        Next
        Console.ResetColor()
    End Sub

    ''' <summary>
    ''' With no arguments only the help text is shown. Otherwise the parsed Arguments object decides
    ''' which single command runs, and a Prikaz value that matches none of the five cases ends the
    ''' program without output.
    ''' </summary>
    Sub Main()
        If My.Application.CommandLineArgs.Count = 0 Then
            Console.Clear()
            DisplayColoredText(String.Format(HELP, My.Application.Info.Version.ToString))
            Console.WriteLine()
        Else
            args = New Arguments(My.Application.CommandLineArgs)
            If args.InvalidSyntax Then
                DisplayColoredText(String.Format("^12Invalid syntax, enter ^10MEcmd^12 for help.^07", My.Application.Info.Version.ToString))
                Console.WriteLine()
            Else
                ' Must run before dispatch because DoSoap, DoClean and CopyTo pass TIFFCompression
                ' to the writers.
                GetTIFFCompValue()
                Select Case args.Prikaz
                    Case CommandsEnum.SOAP : DoSoap()
                    Case CommandsEnum.GPX : DoGeotagging()
                    Case CommandsEnum.CLEAN : DoClean()
                    Case CommandsEnum.LIST : DoListTags()
                    Case CommandsEnum.COPYTO : CopyTo()
                End Select
            End If
        End If
    End Sub

#Region "Individual sub"
    ''' <summary>
    ''' Applies the modification list from a SOAP file to every photo found under the path. Before
    ''' touching any file it stops with a message when the SOAP file is missing, the target
    ''' directory does not exist or the list is empty. It then waits for a Y key before writing.
    ''' Each photo is read, rewritten through ZapsatBezRekomprese and its log printed. PocetZmeneno
    ''' counts every photo visited, whatever its log results.
    ''' </summary>
    Private Sub DoSoap()
        'dim variables
        Dim PocetZmeneno As Integer = 0
        Dim Log As ArrayList = New ArrayList
        Dim FAM As FolderAndMask
        Dim soubor As ReadSourceFile = Nothing
        Dim TmpSoubor As String = ""
        Dim SoubOdpoved As ConsoleKeyInfo = Nothing
        Dim cas1 As DateTime = Now
        soubor = New ReadSourceFile(args.PrikazValue)

        If Not soubor.isExists() Then
            Console.WriteLine(String.Format("The source file '{0}' was not found. Check path and filename and try again.", args.PrikazValue))
            Exit Sub
        End If

        'get target folder
        FAM = GetFolderAndMask(args.Path)
        ' Only the directory part of the path is checked, not the mask, so a path like
        ' C:\Photos\*.jpg passes when C:\Photos exists.
        If Not Directory.Exists(FAM.BaseFolder) Then
            Console.WriteLine(String.Format("Target directory '{0}' was not found. Check path and try again.", args.Path))
            Exit Sub
        End If

        'load modification list from soap file
        SeznamZmenCMD = soubor.GetModificationList
        If SeznamZmenCMD.Count = 0 Then
            Console.WriteLine("Given metadata modification list from source file is empty or incompatible.")
            Exit Sub
        End If

        'find files for modification
        SeznamSouboru = GetPhotoFiles(args.Path)
        DisplayColoredText(String.Format("^06You are about to change {0} file(s). Continue [^15Y/N^06]?^07", SeznamSouboru.Count))
        SoubOdpoved = Console.ReadKey

        'check operator answer
        Console.WriteLine()
        ' ConsoleKey identifies the key rather than the character, so both y and Y confirm; any
        ' other key cancels without changes.
        If SoubOdpoved.Key = ConsoleKey.Y Then
            'Cteni provedeno, nyni je treba projit seznam soubru
            Console.WriteLine("Processing file(s)...")
            Console.WriteLine("start " & Now.ToShortDateString & " " & Now.ToShortTimeString)
            Console.WriteLine("---------------------------------------")
            ' The timer restarts here so the reported processing time excludes the wait for the
            ' operator's answer.
            cas1 = Now
            For Each file As String In SeznamSouboru
                'load file metadata in object
                DisplayColoredText(String.Format("^15{0}^07", file))
                Console.WriteLine()
                Dim ImgMD As Metadata = New Metadata(file)
                ImgMD.ReadAllMetadata()
                MData = ImgMD.y
                ' The folder of each photo is passed along with TIFFCompression, while the list
                ' from the SOAP file is the same for every photo.
                Log = ImgMD.ZapsatBezRekomprese(SeznamZmenCMD, True, Path.GetDirectoryName(file), "", TIFFCompression)

                ' A log entry whose vysledek is exactly "OK" is shown in green (colour 10); any
                ' other result text is shown in red (12).
                For Each logzaznam As Metadata.Log In Log
                    If logzaznam.vysledek = "OK" Then
                        DisplayColoredText(vbTab & "» " & logzaznam.operace & "^07 - ^10" & logzaznam.vysledek)
                    Else
                        DisplayColoredText(vbTab & "» " & logzaznam.operace & "^07 - ^12" & logzaznam.vysledek)
                    End If
                    Console.WriteLine()
                Next
                PocetZmeneno += 1
            Next
            Console.WriteLine("---------------------------------------")
            Console.WriteLine("finished at " & Now.ToShortDateString & " " & Now.ToShortTimeString & ", processing time: " & Now.Subtract(cas1).TotalSeconds & " sec.")
            Console.WriteLine(String.Format("Total: {0} file(s).", PocetZmeneno.ToString))
            Console.WriteLine()
            Console.WriteLine()
            Console.WriteLine("Press any key to quit application...")
            SoubOdpoved = Console.ReadKey()
        Else
            Console.WriteLine("Cancelled, exiting...")
        End If
    End Sub

    ''' <summary>
    ''' Splits a path with Path.GetDirectoryName and Path.GetFileName. C:\Photos\*.jpg gives
    ''' BaseFolder C:\Photos and FileMask *.jpg, and C:\Photos\ gives C:\Photos with an empty mask.
    ''' C:\Photos without the trailing separator gives C:\ and mask Photos. If either call throws,
    ''' for example on invalid path characters, the exception is swallowed and any field not yet
    ''' assigned is returned as Nothing.
    ''' </summary>
    Private Function GetFolderAndMask(ByVal AnyFilePath As String) As FolderAndMask
        Dim ReturnValue As FolderAndMask = Nothing
        Try
            ReturnValue.BaseFolder = Path.GetDirectoryName(AnyFilePath)
            ReturnValue.FileMask = Path.GetFileName(AnyFilePath)
        Catch ex As Exception
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns full paths of matching photos. An empty mask runs one Directory.GetFiles search per
    ''' entry of SupportedExtensions and appends the results in that order, while a non-empty mask
    ''' runs a single search with it. The SUB switch widens every search to all subdirectories. A
    ''' missing BaseFolder makes Directory.GetFiles throw, and that exception is not caught here.
    ''' </summary>
    Private Function GetPhotoFiles(ByVal PhotoPath As String) As ArrayList
        Dim Velikonocni_Ovecka As New ArrayList, FAM As New FolderAndMask, SearchScope As SearchOption = SearchOption.TopDirectoryOnly
        'searchs top level directory only by default, included subdirectories when -SUB switch
        If args.SwitchesList.ContainsKey(Arguments.SwitchesEnum.SUBDIR) Then SearchScope = SearchOption.AllDirectories

        'get directory and subdirectories, if needed
        FAM = GetFolderAndMask(PhotoPath)
        If FAM.FileMask = "" Then
            'No File specification, search for supported files in SupportedExtensions
            For Each filemask As String In SupportedExtensions.Split(CChar(";"))
                Velikonocni_Ovecka.AddRange(Directory.GetFiles(FAM.BaseFolder, filemask, SearchScope))
            Next
        Else
            'There is file search specification
            Velikonocni_Ovecka.AddRange(Directory.GetFiles(FAM.BaseFolder, FAM.FileMask, SearchScope))
        End If
        Return Velikonocni_Ovecka
    End Function

    ''' <summary>
    ''' Loads every GPX file matched by the command value into one GPXUtilClass. For each photo
    ''' without GPS data, or for all photos when FORCE is given, it looks up the EXIF capture time
    ''' in the loaded tracks and writes latitude, longitude and altitude. A photo is skipped when it
    ''' already has GPS data or its time falls in no track. Under TESTRUN a match is reported but
    ''' not written, and the photo counts as neither geotagged nor skipped. Any exception outside
    ''' the per-photo block prints its message and ends the command.
    ''' </summary>
    Private Sub DoGeotagging()
        Try
            '====              GEOTAGGING               ====
            'declaration
            Dim Coords As Coordinate
            Dim ZmenaGPS As ArrayList
            Dim starttime As DateTime
            Dim endtime As DateTime
            Dim photoTottal As Integer = 0
            Dim photoUpdated As Integer = 0
            Dim photoSkipped As Integer = 0
            Dim FAM As New FolderAndMask
            Dim GPXs As New ArrayList
            Dim GPX As GPXUtilClass
            Dim cas As DateTime
            Dim ImgMD As Metadata = Nothing
            Dim FotoCas As String = ""
            Dim fileGps As Coordinate = Nothing
            Dim ZapsatLog As ArrayList = Nothing

            'geotagging process start
            GPX = New GPXUtilClass
            starttime = Now
            Console.WriteLine("Geotagging started...")

            'locate gpx file(s)
            FAM = GetFolderAndMask(args.PrikazValue)
            ' A command value ending in a separator gives an empty mask, so every .gpx file in
            ' that folder is loaded; subfolders are never searched for GPX files.
            If FAM.FileMask = "" Then FAM.FileMask = "*.gpx"
            Console.WriteLine("  GPX file(s) found: " & Directory.GetFiles(FAM.BaseFolder, FAM.FileMask).Length.ToString)
            'load all gpx from given path:
            For Each gpxfile In Directory.GetFiles(FAM.BaseFolder, FAM.FileMask, SearchOption.TopDirectoryOnly)
                Console.Write(String.Format("    reading {0}...", Path.GetFileName(gpxfile)))

                With GPX
                    ' The timezone settings are applied before each AddGPX call. TIMEZONE=+2
                    ' becomes CustomTimeZoneOffset 2 through CDec, and a value CDec cannot convert
                    ' throws and ends geotagging.
                    If args.SwitchesList.ContainsKey(SwitchesEnum.TIMEZONE) Then
                        .CustomTimezone = True
                        .CustomTimeZoneOffset = CDec(args.SwitchesList.Item(SwitchesEnum.TIMEZONE))
                    End If
                    .AddGPX(gpxfile)
                End With

                ' GPXTracks is indexed by the same file path that was just passed to AddGPX.
                Console.WriteLine(String.Format(" {0} tracks loaded", GPX.GPXTracks(gpxfile).Count))
            Next

            'locate photos
            SeznamSouboru = GetPhotoFiles(args.Path)
            Console.WriteLine(" GEOTAGGING: started at {0} {1} ---", Now.ToShortDateString, Now.ToShortTimeString)
            Console.WriteLine(String.Format("  {0} photos found", SeznamSouboru.Count))

            'process every photo
            For Each sourcefile As String In SeznamSouboru
                ' Each photo has its own Try, so an exception while reading or writing one photo
                ' abandons that photo silently and the loop moves on. That photo still counts in
                ' photoTottal but in neither photoUpdated nor photoSkipped.
                Try
                    DisplayColoredText(String.Format("  ^15{0}^07: ", Path.GetFileName(sourcefile)))
                    ImgMD = Nothing
                    ImgMD = New Metadata(sourcefile)
                    ImgMD.ReadAllMetadata()
                    MData = ImgMD.y

                    ' Or does not short-circuit, so ContainsGPS is evaluated even when FORCE is
                    ' given; with FORCE, photos that already carry coordinates are rewritten.
                    If Not Metadata.ContainsGPS(MData) Or args.SwitchesList.ContainsKey(SwitchesEnum.FORCE) Then
                        'not contains GPS data
                        '1. find the gpx track file in which is the image
                        cas = ImgMD.EXIFDateTime
                        ' An empty string from isInInterval means the time lies in no loaded
                        ' track; a non-empty value is passed on to GetCoordsByTime together with
                        ' the same time.
                        FotoCas = GPX.isInInterval(cas)
                        If FotoCas <> "" Then
                            '2. find GPS coordinates by provided datetime
                            Console.Write(" found! Updating GPS data...")
                            If args.SwitchesList.ContainsKey(SwitchesEnum.TESTRUN) Then
                                Console.WriteLine(" test run, no change.")
                            Else
                                Coords = GPX.GetCoordsByTime(FotoCas, cas)
                                '3. create modification list 
                                ZmenaGPS = GetZmenyGPSdata(sourcefile, MData, Coords)
                                '4. save modifications to the file
                                ZapsatLog = ImgMD.ZapsatBezRekomprese(ZmenaGPS, True)

                                If args.SwitchesList.ContainsKey(SwitchesEnum.VERBOSE) Then
                                    PrintLog(ZapsatLog)
                                Else
                                    'it will display short OK/error text
                                    If LogComplete(ZapsatLog) = "" Then
                                        Console.ForegroundColor = ConsoleColor.Green
                                        Console.WriteLine("OK")
                                    Else
                                        Console.ForegroundColor = ConsoleColor.Red
                                        Console.WriteLine("error")
                                    End If
                                    Console.ForegroundColor = ConsoleColor.Gray
                                End If

                                ' Counted after the write attempt, so a photo whose log reported
                                ' an error still counts as geotagged.
                                photoUpdated += 1
                            End If
                        Else
                            'can't be geotagged - image time not in any GPX track
                            Console.WriteLine(" skipped, picture's time not found in GPX.")
                            photoSkipped += 1
                        End If
                    Else
                        'already contains GPS data
                        Console.WriteLine(" skipped, already contains GPS data.")
                        photoSkipped += 1
                    End If

                Catch ex As Exception
                End Try

                ImgMD = Nothing

                photoTottal += 1
            Next

            ' The format overload of Console.WriteLine fills {0} and {1} with the date and time.
            Console.WriteLine(" GEOTAGGING: ended at {0} {1} ---", Now.ToShortDateString, Now.ToShortTimeString)
            endtime = Now
            Console.WriteLine()

            ' photoTottal counts every photo visited, so geotagged plus skipped can be smaller
            ' when a test run matches photos or a photo throws.
            DisplayColoredText(String.Format("Total GPX file loaded: ^06{0}", GPX.GPXFilesLoadedCount))
            Console.WriteLine()
            DisplayColoredText(String.Format("Total photos: ^06{0}", photoTottal))
            Console.WriteLine()
            DisplayColoredText(String.Format("  Geotagged: ^06{0}", photoUpdated.ToString))
            Console.WriteLine()
            DisplayColoredText(String.Format("  Skipped: ^06{0}", photoSkipped))
            Console.WriteLine()
            DisplayColoredText(String.Format("  Elapsed time: ^06{0} sec.", endtime.Subtract(starttime).TotalSeconds))
            Console.WriteLine()
            '====              GEOTAGGING              ====
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Strips metadata by decoding each JPEG or TIFF with the WPF decoders, re-encoding its frames
    ''' into a temporary file without metadata and copying that file over the original. With
    ''' EXCLUDE, the listed tag IDs are looked up in the MDXMLclass table, their values read from
    ''' the photo before cleaning and written back afterwards with ZapsatBezRekomprese. Creation and
    ''' last-write times are captured first and restored at the end, so the files keep their
    ''' timestamps. Each photo has its own Try, so one failure is reported and the loop continues.
    ''' </summary>
    Private Sub DoClean()
        SeznamSouboru = GetPhotoFiles(args.Path)
        Dim TimeStart, TimeStop As DateTime
        Dim SoubOdpoved As ConsoleKeyInfo = Nothing
        Dim MD As MDXMLclass.metadataRow = Nothing
        Dim MDDT As MDXMLclass.metadataDataTable = Nothing
        Dim numOfFile As Integer = 0

        Dim TempImage As Windows.Media.Imaging.BitmapDecoder
        Dim TempFrame As Windows.Media.Imaging.BitmapFrame = Nothing
        Dim TempStream As FileStream = Nothing
        Dim TempStream2 As FileStream = Nothing
        Dim Encoder As System.Windows.Media.Imaging.BitmapEncoder = Nothing
        Dim JPG_Encoder As System.Windows.Media.Imaging.JpegBitmapEncoder = Nothing
        Dim TIFF_Encoder As System.Windows.Media.Imaging.TiffBitmapEncoder = Nothing
        Dim TempFileName As String = ""

        Dim Log As ArrayList = New ArrayList
        Dim PopisZmen_list As New ArrayList
        Dim values As String = ""

        Dim PopisZmen As PopisZmen = Nothing

        'application start
        Dim dataAPP As New MDXMLclass
        Dim exportedNotSelectedTags As New ArrayList
        Dim notSelectedTagsNames As New ArrayList
        TimeStart = Now
        SoubOdpoved = New ConsoleKeyInfo

        Try
            ' Preparation failures, such as a non-numeric EXCLUDE entry or an ID with no row in
            ' the table, are swallowed here. Only the exclusion names resolved before the failure
            ' are then printed, and cleaning still goes ahead.
            Try
                SeznamSouboru = GetPhotoFiles(args.Path)
                ' Path.GetTempFileName creates an empty temporary file and returns its name. The
                ' same name is reused for every photo: it is deleted after each one and recreated
                ' by FileMode.Create.
                TempFileName = Path.GetTempFileName
                If args.SwitchesList.ContainsKey(SwitchesEnum.EXCLUDE) Then
                    dataAPP.LoadData()
                    MDDT = dataAPP.GetMetadataDatatable
                    exportedNotSelectedTags.AddRange( _
                        args.SwitchesList.Item(SwitchesEnum.EXCLUDE).ToString.Split(CChar(";")))

                    notSelectedTagsNames.Clear()
                    ' Each semicolon-separated entry is converted to Integer by the For Each, so
                    ' EXCLUDE=5;12 gives 5 and 12, and each ID is shown as (ID) TagName.
                    For Each EID As Integer In exportedNotSelectedTags
                        MD = CType(MDDT.Select("id=" & EID.ToString)(0), MDXMLclass.metadataRow)
                        notSelectedTagsNames.Add(String.Format("({0}) {1}", EID, MD.TagName))
                    Next
                End If
            Catch ex As Exception
            End Try

            'Display progress
            Console.WriteLine("Metadata cleaning started...")
            Console.WriteLine("start " & Now.ToShortDateString & " " & Now.ToShortTimeString)
            Console.WriteLine("---------------------------------------")
            If notSelectedTagsNames.Count > 0 Then
                For Each ntn As String In notSelectedTagsNames
                    Console.WriteLine(String.Format(" -exclude tag: {0}", ntn))
                Next
            End If

            TimeStart = Now
            For Each file As String In SeznamSouboru
                Try
                    Dim timecreated As DateTime = System.IO.File.GetCreationTime(file.ToString)
                    Dim timemodified As DateTime = System.IO.File.GetLastWriteTime(file.ToString)
                    ' The source stream stays open until after Encoder.Save because the decoders
                    ' use BitmapCacheOption.None, which reads pixel data from the stream on
                    ' demand.
                    TempStream = New FileStream(file.ToString, FileMode.Open, FileAccess.Read)

                    'determine the file extension to choose the right encoder
                    Select Case Path.GetExtension(file.ToString).ToLower
                        Case ".jpg", ".jpeg"
                            TempImage = New System.Windows.Media.Imaging.JpegBitmapDecoder(TempStream, Windows.Media.Imaging.BitmapCreateOptions.PreservePixelFormat, Windows.Media.Imaging.BitmapCacheOption.None)
                            JPG_Encoder = New System.Windows.Media.Imaging.JpegBitmapEncoder()
                            Encoder = JPG_Encoder
                        Case ".tiff", ".tif"
                            TempImage = New Windows.Media.Imaging.TiffBitmapDecoder(TempStream, Windows.Media.Imaging.BitmapCreateOptions.PreservePixelFormat, Windows.Media.Imaging.BitmapCacheOption.None)
                            TIFF_Encoder = New Windows.Media.Imaging.TiffBitmapEncoder
                            TIFF_Encoder.Compression = TIFFCompression
                            Encoder = TIFF_Encoder
                    End Select

                    'if EXCLUDE switch active, prepare metadata
                    '1. create modification list of NOT CHANGE tags
                    If exportedNotSelectedTags.Count > 0 Then
                        Dim OriginalMetaData As Metadata
                        Dim tag As Metadata.MD_row
                        OriginalMetaData = New Metadata(file, dataAPP.GetMetadataDatatable)
                        OriginalMetaData.ReadAllMetadata()

                        For Each ID As Integer In exportedNotSelectedTags
                            MD = CType(MDDT.Select("id=" & ID.ToString)(0), MDXMLclass.metadataRow)
                            tag = CType(OriginalMetaData.y(MD.TagName), Metadata.MD_row)
                            If Not MD Is Nothing Then
                                PopisZmen_list.Add( _
                                    New PopisZmen(MD.Tag, MD.TagClass & "." & _
                                    MD.TagName, MD.TagType, Nothing, tag.Value, Nothing))
                            End If
                        Next
                        OriginalMetaData = Nothing
                    End If

                    'copy content
                    For Each frame In TempImage.Frames
                        Encoder.Frames.Add( _
                        Windows.Media.Imaging.BitmapFrame.Create(frame, Nothing, Nothing, frame.ColorContexts))
                    Next
                    TempStream2 = New FileStream(TempFileName, FileMode.Create, FileAccess.ReadWrite)
                    Encoder.Save(TempStream2)

                    'save to file
                    TempStream2.Close()
                    TempStream.Close()
                    System.IO.File.Copy(TempFileName, file.ToString, True)

                    'reset metadata
                    If exportedNotSelectedTags.Count > 0 Then
                        Dim ImgMD = New Metadata(file.ToString)
                        Log = ImgMD.ZapsatBezRekomprese(PopisZmen_list, True, , , TIFFCompression)
                    End If

                    'reset date created and modified
                    System.IO.File.SetCreationTime(file.ToString, timecreated)
                    System.IO.File.SetLastWriteTime(file.ToString, timemodified)

                    DisplayColoredText(vbTab & "» " & Path.GetFileName(file.ToString) & " - ^10OK^07")
                    Console.WriteLine()
                Catch ex As Exception
                    Console.WriteLine(vbTab & "» " & Path.GetFileName(file.ToString) & " - ^12" & ex.Message & "^07")
                End Try
                ' Deleted after every photo, including failed ones, so no temporary file remains
                ' between iterations.
                System.IO.File.Delete(TempFileName)
                ' Counts every visited photo, whether or not cleaning succeeded.
                numOfFile += 1
            Next
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
        Console.WriteLine("---------------------------------------")
        Console.WriteLine("Metadata cleaning finished at " & Now.ToShortDateString & " " & Now.ToShortTimeString & _
                          ", processing time: " & Math.Round(Now.Subtract(TimeStart).TotalSeconds, 2) & " sec.")
        Console.WriteLine(String.Format("Total: {0} file(s).", numOfFile))
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine("Press any key to quit application...")
        SoubOdpoved = Console.ReadKey()
    End Sub

    ''' <summary>
    ''' Prints each Metadata.Log entry indented under the current photo, in green when its result is
    ''' exactly "OK" and in red otherwise. The leading WriteLine moves off the line that holds the
    ''' file name. Failures while printing are ignored.
    ''' </summary>
    Private Sub PrintLog(ByVal Log As ArrayList)
        Dim tmp As String = ""
        Try
            Console.WriteLine()
            For Each z As Metadata.Log In Log
                If z.vysledek = "OK" Then
                    DisplayColoredText(String.Format("      {0} - ^10{1}^07", z.operace, z.vysledek))
                Else
                    DisplayColoredText(String.Format("      {0} - ^12{1}^07", z.operace, z.vysledek))
                End If
                Console.WriteLine()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the six GPS changes in fixed order, with IDs "1" to "6": latitude reference and
    ''' value, longitude reference and value, then altitude reference and value. Only Coords is
    ''' read. If any helper throws, the list built up to that point is returned, so a caller can
    ''' receive fewer than six entries.
    ''' </summary>
    Private Function GetZmenyGPSdata(ByVal Filename As String, ByRef MData As Hashtable, ByVal Coords As Coordinate) As ArrayList
        Dim objekt As Object = Nothing
        Dim geoRef As String = ""
        Dim RetVal As ArrayList = New ArrayList
        Dim PopisZmen As PopisZmen = Nothing

        Try
            'latitude
            geoRef = Metadata.GetGPSRef(Coords.Latitude, True)
            PopisZmen = New PopisZmen("1", "EXIF.GPSInfo.GPSLatitudeRef", Metadata.T_String, Nothing, geoRef, "")
            RetVal.Add(PopisZmen)
            'call
            objekt = Metadata.GetGPSObject(Convert.ToDouble(Coords.Latitude))
            PopisZmen = New PopisZmen("2", "EXIF.GPSInfo.GPSLatitude", Metadata.T_GPSRational, Nothing, objekt, "")
            RetVal.Add(PopisZmen)

            'longitude
            geoRef = Metadata.GetGPSRef(Coords.Longitude, False)
            PopisZmen = New PopisZmen("3", "EXIF.GPSInfo.GPSLongitudeRef", Metadata.T_String, Nothing, geoRef, Nothing)
            RetVal.Add(PopisZmen)
            'call
            objekt = Metadata.GetGPSObject(Convert.ToDouble(Coords.Longitude))
            PopisZmen = New PopisZmen("4", "EXIF.GPSInfo.GPSLongitude", Metadata.T_GPSRational, Nothing, objekt, Nothing)
            RetVal.Add(PopisZmen)

            'altitude
            If Coords.Altitude > 0 Then objekt = CByte(0) Else objekt = CByte(1)
            PopisZmen = New PopisZmen("5", "EXIF.GPSInfo.GPSAltitudeRef", Metadata.T_Byte, Nothing, objekt, Nothing)
            RetVal.Add(PopisZmen)
            'call
            objekt = Metadata.GetRationalFromDouble(Math.Abs(Convert.ToDouble(Coords.Altitude)))
            PopisZmen = New PopisZmen("6", "EXIF.GPSInfo.GPSAltitude", Metadata.T_Rational, Nothing, objekt, Nothing)
            RetVal.Add(PopisZmen)
            'end call
        Catch ex As Exception
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Maps the TIFFCOMP text, compared in upper case, onto a WPF TiffCompressOption, so
    ''' TIFFCOMP=lzw gives Lzw. A missing switch value and any unrecognised word both give None.
    ''' </summary>
    Private Sub GetTIFFCompValue()
        If args.SwitchesList.Item(SwitchesEnum.TIFFCMP) Is Nothing Then
            TIFFCompression = Windows.Media.Imaging.TiffCompressOption.None
            Exit Sub
        End If
        Select Case args.SwitchesList.Item(SwitchesEnum.TIFFCMP).ToString.ToUpper
            Case "NONE" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.None
            Case "CCITT3" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.Ccitt3
            Case "CCITT4" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.Ccitt4
            Case "LZW" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.Lzw
            Case "RLE" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.Rle
            Case "ZIP" : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.Zip
            Case Else : TIFFCompression = Windows.Media.Imaging.TiffCompressOption.None
        End Select
    End Sub

    ''' <summary>
    ''' Prints the ID, class and name of every row in the table loaded by MDXMLclass.LoadData,
    ''' padded to columns of 10, 10 and 25 characters; these IDs are the ones EXCLUDE expects. After
    ''' 26 rows the counter exceeds 25, so the listing pauses for a key, clears the screen, reprints
    ''' the header and resets the counter. Any exception ends the listing silently.
    ''' </summary>
    Private Sub DoListTags()
        Dim SoubOdpoved As ConsoleKeyInfo = Nothing
        Dim dataAPP As New MDXMLclass
        Dim MD As MDXMLclass.metadataDataTable = Nothing
        Dim pocitadlo As Integer = 0
        Try
            dataAPP.LoadData()
            MD = dataAPP.GetMetadataDatatable
            Console.WriteLine("ID".PadRight(10) & "Class".PadRight(10) & "Name".PadRight(25))
            Console.WriteLine("================================================================")
            For Each metadatarow As MDXMLclass.metadataRow In MD.Rows
                Console.WriteLine(metadatarow.ID.ToString.PadRight(10) & metadatarow.TagClass.PadRight(10) & metadatarow.TagName.PadRight(25))
                pocitadlo += 1
                If pocitadlo > 25 Then
                    Console.WriteLine()
                    Console.WriteLine("     >> press any key to continue <<")
                    SoubOdpoved = Console.ReadKey
                    Console.Clear()
                    Console.WriteLine("ID".PadRight(10) & "Class".PadRight(10) & "Name".PadRight(25))
                    Console.WriteLine("================================================================")
                    pocitadlo = 0
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies metadata from each photo found under the path to the file with the same relative path
    ''' under the command value. For example, a path of C:\A\ and a target of D:\B give C:\A\ and
    ''' D:\B\ once the trailing separator is added, so C:\A\x\1.jpg maps to D:\B\x\1.jpg. Target
    ''' files that do not exist are reported as skipped and left untouched. Each copy turns the
    ''' source tags into a modification list and writes it to the target through
    ''' ZapsatBezRekomprese.
    ''' </summary>
    Private Sub CopyTo()
        Dim TempFileName As String = ""

        'application start
        Dim dataAPP As New MDXMLclass
        Dim MDDT As MDXMLclass.metadataDataTable = Nothing
        Dim MD As MDXMLclass.metadataRow = Nothing
        Dim EXIFDB As New ExifTagsDataTable
        Dim dr As ExifTagsRow = Nothing
        Dim notSelectedTagsNames As New ArrayList
        Dim vystup As ArrayList = New ArrayList

        Dim TargetFilename As String = ""
        Dim SoubOdpoved As ConsoleKeyInfo = Nothing
        Dim pocitadlo As Integer = 0

        Dim Log As ArrayList = New ArrayList

        Dim tag As Metadata.MD_row
        Dim PopisZmen As PopisZmen = Nothing
        Dim SourceFolder As String
        Dim TargetFolder As String

        'if EXCLUDE switch active
        Try
            SeznamSouboru = GetPhotoFiles(args.Path)
            TempFileName = Path.GetTempFileName
            ' As in DoClean, EXCLUDE IDs become (ID) TagName strings in vystup; a failure here is
            ' swallowed and leaves vystup with the entries built so far.
            If args.SwitchesList.ContainsKey(SwitchesEnum.EXCLUDE) Then
                dataAPP.LoadData()
                MDDT = dataAPP.GetMetadataDatatable
                notSelectedTagsNames.AddRange( _
                    args.SwitchesList.Item(SwitchesEnum.EXCLUDE).ToString.Split(CChar(";")))

                vystup.Clear()
                For Each EID As Integer In notSelectedTagsNames
                    MD = CType(MDDT.Select("id=" & EID.ToString)(0), MDXMLclass.metadataRow)
                    vystup.Add(String.Format("({0}) {1}", EID, MD.TagName))
                Next
            End If
        Catch ex As Exception

        End Try

        'Display progress
        Console.WriteLine("Metadata SYNC started...")
        Console.WriteLine("start " & Now.ToShortDateString & " " & Now.ToShortTimeString)
        Console.WriteLine("---------------------------------------")

        If vystup.Count > 0 Then
            For Each ntn As String In vystup
                Console.WriteLine(String.Format(" -exclude tag: {0}", ntn))
            Next
        End If

        Dim timeStart = Now
        'choose start directory and create file list
        For Each file As String In SeznamSouboru
            ' Recomputed for every photo from the same arguments, so the folders are identical on
            ' each pass.
            SourceFolder = args.Path
            TargetFolder = args.PrikazValue
            If Not SourceFolder.EndsWith("\") Then SourceFolder &= "\"
            If Not TargetFolder.EndsWith("\") Then TargetFolder &= "\"
            TargetFilename = file.Replace(SourceFolder, TargetFolder)

            'pokud existuje soubor v destinaci, tak postupuj
            If System.IO.File.Exists(TargetFilename) Then
                ' The shared list and the table are emptied for each photo, so tags of an earlier
                ' source never end up in a later target.
                SeznamZmenCMD.Clear()
                EXIFDB.Clear()
                'nacist data z originalniho a ciloveho souboru
                Dim SourceMetaData As New Metadata(file)
                SourceMetaData.ReadAllMetadata()
                MData = SourceMetaData.y
                For Each tag In MData.Values
                    dr = CType(EXIFDB.NewRow, ExifTagsRow)
                    With dr
                        ' A tag is selected unless its (ID) Name string matches one built from
                        ' EXCLUDE, so an exclusion applies only when the ID and name in the source
                        ' metadata format to exactly the same text.
                        .selected = Not vystup.Contains(String.Format("({0}) {1}", tag.ID, tag.Name))
                        .filename = file
                        .ID = tag.Tag
                        .name = tag.TagClass & "." & tag.Name
                        .value = Metadata.GetStringValue(tag)
                        .type = tag.Type
                    End With
                    EXIFDB.Rows.Add(dr)
                    dr = Nothing
                Next

                'prepare tags to import
                For Each dr In EXIFDB.Rows
                    If dr.selected Then
                        PopisZmen = Nothing
                        ' Each selected row is mapped back to its source tag through
                        ' Metadata.BezClass of its class-qualified name. The tag's own value, not
                        ' the string form kept in the row, goes into the change list.
                        tag = CType(MData.Item(Metadata.BezClass(dr.name)), Metadata.MD_row)
                        PopisZmen = New PopisZmen(tag.Tag, tag.TagClass & "." & tag.Name, tag.Type, Nothing, tag.Value, Nothing)
                        SeznamZmenCMD.Add(PopisZmen)
                        PopisZmen = Nothing
                    End If
                Next
                SourceMetaData = Nothing

                'save to file
                SourceMetaData = New Metadata(TargetFilename)
                ' The log returned by the write is not inspected, so OK is printed for every
                ' existing target.
                Log = SourceMetaData.ZapsatBezRekomprese(SeznamZmenCMD, True, Path.GetDirectoryName(TargetFilename), , TIFFCompression)
                DisplayColoredText(vbTab & "» " & Path.GetFileName(file) & " - ^10OK^07")
                Console.WriteLine()
            Else
                DisplayColoredText(vbTab & "» " & Path.GetFileName(file) & " - ^12skipped, not found in destination^07")
                Console.WriteLine()
            End If
            ' Counts every source photo, including skipped ones, so the total equals the number of
            ' files found.
            pocitadlo += 1
        Next
        Console.WriteLine("---------------------------------------")
        Console.WriteLine("Metadata SYNC finished at " & Now.ToShortDateString & " " & Now.ToShortTimeString & ", processing time: " & Math.Round(Now.Subtract(timeStart).TotalSeconds, 2) & " sec.")
        Console.WriteLine(String.Format("Total: {0} file(s).", pocitadlo))
        Console.WriteLine()
        Console.WriteLine()
        Console.WriteLine("Press any key to quit application...")
        SoubOdpoved = Console.ReadKey()
    End Sub
#End Region

End Module
