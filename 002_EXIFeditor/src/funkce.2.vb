Imports GlassButton
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports Pickers
Imports FlatCombobox
Imports System.Net
Imports Microsoft.Win32
Imports System.Xml
Imports System.Globalization
Imports System.Threading

''' <summary>
''' Module-level helpers shared by the editor's forms, working on the shared lists SeznamZmen and
''' SeznamFotek and reading localized texts and time zone records through MDXML. MDXML must be
''' assigned before calling any function here that reads a message or time zone, because these
''' functions call it directly.
''' </summary>
Public Module funkce
#Region "Enums"
    Public Enum EditovaciMod
        TextEdit
        DatumEdit
        RationalEdit
        GPSedit
        ByteEdit
        CommentEdit
        LongEdit
        ShortEdit
    End Enum
    Public Enum SaveFileMode
        SameAsOriginal
        SetCurrentDateTime
        SameAsTag
    End Enum
    Public Enum SaveOutputMode
        Overwrite = 0
        SaveToFolder = 1
    End Enum
#End Region

#Region "Struktury"
    Public Structure Coordinate
        Dim Latitude As Decimal
        Dim Longitude As Decimal
        Dim Altitude As Decimal
    End Structure
    Public Structure PosunCasu_Structure
        Dim Year As Decimal
        Dim Month As Decimal
        Dim Day As Decimal
        Dim Hour As Decimal
        Dim Minute As Decimal
        Dim Second As Decimal
        Dim MoveForward As Boolean
    End Structure
#End Region

    'Seznam Zmen
    Public SeznamZmen As New System.Collections.ArrayList
    'Seznam Fotek pro uložení metadat
    Public SeznamFotek As New System.Collections.ArrayList
    'Globalni promenne=====================================================
    Public ApplyToAllDate As Boolean = False

    'Objekt pro komunikaci s XML Metadata souborem
    Friend MDXML As MDXMLclass = Nothing

    ''' <summary>
    ''' If reading the application directory throws, the exception is swallowed and an empty string
    ''' is returned.
    ''' </summary>
    Public Function GetWorkdir() As String
        Dim sRetval As String = ""
        Try
            sRetval = My.Application.Info.DirectoryPath 'My.Application.Info.DirectoryPath, je rychlejší než ofd.filename
        Catch ex As Exception

        End Try
        Return sRetval
    End Function
    ''' <summary>
    ''' Returns the full path kept in Hodnota of the item selected in the main window's file list.
    ''' If the cast or the read fails, the exception message is shown in the status bar and an empty
    ''' string is returned.
    ''' </summary>
    Public Function GetCurrentFileName() As String
        Dim Retval As String = ""
        Try
            Retval = CType(basicWindow.filelist.SelectedItem, ComboboxItem_ex).Hodnota
        Catch ex As Exception
            basicWindow.StatusBar.Text = ex.Message
        End Try
        Return Retval
    End Function
    Public Function GetTempFilename(ByVal Extension As String) As String
        'Popis: Vytvoří název dočasného souboru (použije se v ShellEx)
        '	...\Temp\tmpDF6.tmp
        '		na
        '	...\Temp\EXIFEDITOR_tmpDF6.EXI
        Dim Retval As String = ""
        Dim Directory As String = ""
        Dim filetitle As String = ""
        Try
            ' GetTempFileName creates a zero-byte file to reserve a unique name. Deleting it keeps
            ' only the name, so the returned path points to a file that does not exist yet.
            Retval = Path.GetTempFileName
            File.Delete(Retval)
            Directory = Path.GetDirectoryName(Retval)
            ' If a later step throws, Retval can still hold this first temp path rather than an
            ' empty string, because the catch leaves it unchanged.
            filetitle = Path.GetFileName(Retval)
            filetitle = My.Application.Info.ProductName & "_" & filetitle
            ' ChangeExtension replaces the ".tmp" ending and accepts Extension with or without a
            ' leading dot. For example, tmpDF6.tmp with "EXI" becomes ProductName_tmpDF6.EXI.
            filetitle = Path.ChangeExtension(filetitle, Extension)
            Retval = Directory & "\" & filetitle
        Catch ex As Exception

        End Try
        Return Retval
    End Function
    'Funkce========================================================================================
    Public Sub Options()
        Dim ffr As New frmOptions
        With ffr
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Scans only the direct child controls of the container and returns the Tag of a checked
    ''' RadioButton, converted to Integer. If several are checked, the last one in the Controls
    ''' order wins. The result is 0 when none is checked or when a Tag cannot be converted. For
    ''' example, radios tagged "0" and "1" with the second checked return 1.
    ''' </summary>
    Public Function GetCheckedRB(ByVal NadrizenyPrvek As Control) As Integer
        Dim iRetval As Integer = 0
        Try
            For Each CTL As Control In NadrizenyPrvek.Controls
                If TypeOf (CTL) Is RadioButton Then
                    If CType(CTL, RadioButton).Checked Then
                        iRetval = CType(CTL.Tag, Integer)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return iRetval
    End Function
    ''' <summary>
    ''' Checks every direct child radio whose Tag equals iTag. WinForms auto-check then clears the
    ''' other radios in the same container, so this is the counterpart of GetCheckedRB. Errors are
    ''' swallowed.
    ''' </summary>
    Public Sub SetCheckedRB(ByVal NadrizenyPrvek As Control, ByVal iTag As Integer)
        Try
            For Each CTL As Control In NadrizenyPrvek.Controls
                If TypeOf (CTL) Is RadioButton Then
                    If CType(CTL, RadioButton).Tag = iTag Then
                        CType(CTL, RadioButton).Checked = True
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Linear search with no early exit, so when a tag appears twice the index of the last
    ''' occurrence is returned. The result is -1 when the tag is not in the shared change list.
    ''' </summary>
    Public Function TagVSeznamuZmen(ByVal Tag As String) As Integer
        Dim iRetval As Integer = -1
        Dim SZ As EXIFeditor.PopisZmen = Nothing
        For i As Integer = 0 To SeznamZmen.Count - 1
            SZ = CType(SeznamZmen(i), EXIFeditor.PopisZmen)
            If SZ.Tag = Tag Then
                iRetval = i
            End If
        Next
        Return iRetval
    End Function
    Public Sub UpdateRecentFiles(Optional ByVal NewFilename As String = "")
        'Aktualizuje "Poslední použité soubory"
        Dim sList As New System.Collections.ArrayList
        ' Menu captions are numbered from 1, while the persisted-list counter below restarts at 0
        ' to compare against MaxRecentFiles.
        Dim iItemIndex As Integer = 1
        Dim icontrol As ToolStripItem = Nothing
        Dim MRU_default As String = ""
        Dim iDefaultIndex As Integer = 0

        'Přidání řetězců do pole
        basicWindow.ToolStripSplitButton7.DropDownItems.Clear()
        Try
            For Each s As String In My.Settings.RecentFiles
                sList.Add(s)
            Next
            ' Move-to-front rule: a new name is inserted at position 0. An existing name replaces
            ' the current first entry, and that old first entry moves to position 1. For example,
            ' [A,B,C,D] with C becomes [C,B,C,D], then [C,B,D], then [C,A,B,D].
            If NewFilename <> "" Then
                If sList.Contains(NewFilename) Then
                    If Not sList(0) = NewFilename Then
                        iDefaultIndex = sList.IndexOf(NewFilename)
                        MRU_default = CType(sList(0), String)
                        sList(0) = NewFilename
                        sList.RemoveAt(iDefaultIndex)
                        sList.Insert(1, MRU_default)
                    End If
                Else
                    sList.Insert(0, NewFilename)
                End If
            End If
        Catch ex As Exception
            ' If the stored collection cannot be enumerated, a fresh empty one is created. In that
            ' case sList stays empty and the new file name is not added on this call.
            My.Settings.RecentFiles = New System.Collections.Specialized.StringCollection
        End Try

        'Vygenerování názvů souborů z polí
        For Each s As String In sList
            ' Add(String) creates the item with the numbered caption from GetFileNameRecent. The
            ' full path is stored in Tag, Name and ToolTipText, so tsi_Click can recover the file
            ' from the sender.
            icontrol = basicWindow.ToolStripSplitButton7.DropDownItems.Add(GetFileNameRecent(iItemIndex, s))
            With icontrol
                .Tag = s
                .ToolTipText = s
                .Image = My.Resources.iphoto_16px
                .Name = s
            End With
            ' All recent-file items share one handler, which tells them apart only by their Tag.
            AddHandler icontrol.Click, AddressOf tsi_Click
            basicWindow.ToolStripSplitButton7.DropDownItems.Add(icontrol)
            icontrol = Nothing

            iItemIndex += 1
        Next
        'Vymazání řetězců z pole a vložení z pole
        My.Settings.RecentFiles.Clear()
        ' The menu above shows every entry of sList, but only the first MaxRecentFiles entries are
        ' persisted. For example, with a limit of 5 and a sixth new file, the menu shows 6 entries
        ' and 5 are saved, and the oldest drops on the next rebuild.
        iItemIndex = 0
        For Each fn As String In sList
            If iItemIndex < My.Settings.MaxRecentFiles Then My.Settings.RecentFiles.Add(fn)
            iItemIndex += 1
        Next

        'Uložení configu
        Try
            ' Failures to write the settings file are ignored, so the menu can differ from what is
            ' stored on disk.
            My.Settings.Save()
        Catch ex As Exception

        End Try
    End Sub
    Private Function GetFileNameRecent(ByVal i As Integer, ByVal FN As String) As String
        ' Only the bare file name is shown. For example, (3, "C:\p\a.jpg") gives "3: a.jpg".
        Dim sRetval As String = String.Format("{0}: {1}", i, Path.GetFileName(FN))
        Return sRetval
    End Function
    Private Sub tsi_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim sFN As String = CType(CType(sender, ToolStripItem).Tag, String)
        ' Adds the file to the main list only when it is not already there. The displayed text is
        ' the bare name, and the full path is stored as the value.
        If Not basicWindow.ExistujeVSeznamu(sFN) Then basicWindow.filelist.Items.Add(New ComboboxItem_ex(Path.GetFileName(sFN), sFN))
        ' FindString returns the first item whose text begins with the bare name. The selection is
        ' therefore made by file name, not by full path.
        Dim Fi As Integer = basicWindow.filelist.FindString(Path.GetFileName(sFN))
        basicWindow.filelist.SelectedIndex = Fi
        basicWindow.ToolStripButton9.Enabled = Not (basicWindow.filelist.Items.Count.Equals(0)) 'Posunutí dat v seznamu
        basicWindow.ToolStripButton10.Enabled = Not (basicWindow.filelist.Items.Count.Equals(0)) 'Posunutí dat v seznamu
        ' Refreshes the main window's photo list after the selection change.
        basicWindow.SeznamFotekUpdate()
    End Sub

    'Nastavení a aktualizace formátování===================================================================
    Public Function Dec2Hex(ByVal DecNum As Integer) As String

        Dim Retval As String = ""
        Dim sHEX As String = ""

        If Not IsNumeric(DecNum) Then Return ""
        Try
            ' Estimates the number of hex digits as log16(DecNum)+1, rounded on assignment to
            ' Integer. For 0 or negative input, Log gives -Infinity or NaN, the conversion throws,
            ' and an empty string is returned.
            Dim Mocniny As Integer = Math.Log(DecNum) / Math.Log(16) + 1
            Dim ar(Mocniny, 2) As String
            Dim a As Integer
            ' Column 1 of each row holds the running quotient and column 2 the digit taken from
            ' the previous row's quotient. Digits are therefore produced least significant first.
            ar(0, 1) = DecNum
            For a = 1 To UBound(ar)
                ar(a, 1) = CInt(ar(a - 1, 1)) \ 16 'celociselna cast pomeru cisla
                Select Case CInt(ar(a - 1, 1)) Mod 16
                    Case 10
                        ar(a, 2) = "A"
                    Case 11
                        ar(a, 2) = "B"
                    Case 12
                        ar(a, 2) = "C"
                    Case 13
                        ar(a, 2) = "D"
                    Case 14
                        ar(a, 2) = "E"
                    Case 15
                        ar(a, 2) = "F"
                    Case Else
                        ar(a, 2) = CInt(ar(a - 1, 1)) Mod 16 'zbytek
                End Select
                sHEX &= ar(a, 2)
            Next
            ' Reversal puts the most significant digit first, and TrimStart drops zeros produced
            ' by surplus rows. For 255, three rows give "FF0", which reverses to "0FF" and trims
            ' to "FF".
            Retval = StrReverse(sHEX)
            Retval = Retval.TrimStart("0"c)
        Catch ex As Exception

        End Try
        Return Retval
    End Function
    Public Function GetFileInfo(ByVal FileName As String) As String
        Dim Retval As String = ""
        Dim FileInfo As IO.FileInfo = Nothing
        Dim FileSize As String = ""
        Dim ImageWidth As Integer = 0
        Dim ImageHeight As Integer = 0
        Dim ImagePixelFormat As String = ""
        Dim Verze As Integer = 0
        Dim FileSaved As Date = Nothing
        Dim FS As FileStream = Nothing
        Dim BMP As Bitmap = Nothing
        Dim BMPData As System.Drawing.Imaging.BitmapData = Nothing
        Dim ImAt As System.Drawing.Imaging.ImageAttributes = Nothing
        Dim PixFor As System.Drawing.Imaging.PixelFormat = Nothing
        Try
            ' The image is decoded from a read-only stream only to get its dimensions and pixel
            ' format. The file size and last write time come from FileInfo.
            FS = New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            BMP = Image.FromStream(FS)
            FileInfo = My.Computer.FileSystem.GetFileInfo(FileName)
            ' Sizes below 1 MiB are shown in KB and larger ones in MB, each rounded to one
            ' decimal. For example, 512000 bytes give "500 KB" and 1572864 bytes give "1.5 MB".
            If CType(FileInfo.Length / 1024 ^ 2, Double) < 1 Then
                'KB
                FileSize = Math.Round(CType(FileInfo.Length / 1024, Double), 1) & " KB"
            Else
                'MB
                FileSize = Math.Round(CType(FileInfo.Length / 1024 ^ 2, Double), 1) & " MB"
            End If
            FileSaved = FileInfo.LastWriteTime
            ImageWidth = BMP.Width
            ImageHeight = BMP.Height
            PixFor = BMP.PixelFormat
            ImagePixelFormat = PixFor.ToString
            ' Message 61 is used as a format template filled in this order: pixel format, width,
            ' height, size text, save time.
            Retval = String.Format(MDXML.Get_MessagesByID(61, ""), ImagePixelFormat, ImageWidth, ImageHeight, FileSize, FileSaved)
            FS.Close()
            ' Nulling the references after closing prevents the Finally block from closing or
            ' disposing them a second time. When an exception occurs, the Finally block releases
            ' whatever was opened.
            FS = Nothing
            BMP.Dispose()
            BMP = Nothing
        Catch ex As Exception

        Finally
            If FS IsNot Nothing Then FS.Close()
            If BMP IsNot Nothing Then BMP.Dispose()
        End Try
        Return Retval
    End Function
#Region "Advanced features"
    Public Function ProcessAFValue(ByVal z As EXIFeditor.PopisZmen, _
                                   Optional ByVal Filename As String = "",
                                   Optional ByVal MData As Hashtable = Nothing) As Object
        'Zpracování některých "AF" (SM, SA, SR) po načtení fotky a převedení do výsledného tvaru
        Dim NH As Object = z.NovaHodnota
        ' An advanced feature is a string starting with "<<$" whose parameters lie between "<<"
        ' and ">>" and are separated by ";". Parameter 1 names the macro, parameter 2 holds the
        ' text or date mask, and parameter 3 holds the replacement. Quote characters around values
        ' are trimmed.
        Dim AF As String = z.AdvancedFeature
        Dim Retval As Object = Nothing
        Dim Parametry_start As Integer = 0
        Dim Parametry_end As Integer = 0
        Dim StarateDatum As New Date
        Dim Parametry() As String
        Dim MaskaDatumu As String
        Try
            ' When there is no advanced feature, the new value is returned as entered. When
            ' AdvancedFeature is Nothing, StartsWith throws and the catch also returns the new
            ' value.
            If Not AF.StartsWith("<<$") Then
                Return NH
            Else
                'Vyřešit jako $SM, $SA, $SR, $SCU, $SCL,
                '$DA
                'Zjištění parametrů
                Retval = z.StaraHodnota
                Parametry_start = AF.IndexOf("<<") + 2
                Parametry_end = AF.IndexOf(">>")
                Parametry = AF.Substring(Parametry_start, Parametry_end - Parametry_start).Split(";"c)

                '$SAA, $SAB
                If AF.Contains("$SAA") Then NH = Retval & Parametry(2).Trim(Chr(34))
                If AF.Contains("$SAB") Then NH = Parametry(2).Trim(Chr(34)) & Retval

                '$SR 
                If AF.Contains("$SR") Then NH = Retval.Replace(Parametry(2).Trim(Chr(34)), Parametry(3).Trim(Chr(34)))
                '$SCU 
                If AF.Contains("$SCU") Then NH = Retval.ToUpper
                '$SCL
                If AF.Contains("$SCL") Then NH = Retval.ToLower
                '$SM
                If AF.Contains("$SM") Then
                    ' The macro name from parameter 1 and the photo's file name are passed to
                    ' AF_macros, which produces the value.
                    Dim macro As New AF_macros
                    NH = macro.GetStringValue(Parametry(1), Filename)
                End If

                'Datumové formátování:
                If AF.Contains("$DA") Then
                    'Přičtení časové hodnoty  + yMdhms
                    MaskaDatumu = Parametry(2).Trim(Chr(34))
                    StarateDatum = CDate(Retval)
                    NH = StarateDatum.AddYears(CisloMezi(MaskaDatumu, "", "y")) _
                          .AddMonths(CisloMezi(MaskaDatumu, "y", "M")) _
                          .AddDays(CisloMezi(MaskaDatumu, "M", "d")) _
                          .AddHours(CisloMezi(MaskaDatumu, "d", "h")) _
                          .AddMinutes(CisloMezi(MaskaDatumu, "h", "m")) _
                          .AddSeconds(CisloMezi(MaskaDatumu, "m", "s"))
                End If
                If AF.Contains("$DS") Then
                    'Odečtení časové hodnoty
                    MaskaDatumu = Parametry(2).Trim(Chr(34))
                    ' CDate parses the old value using the current thread culture, which
                    ' SetLanguage may have changed.
                    StarateDatum = CDate(Retval)
                    NH = StarateDatum.AddYears(-CisloMezi(MaskaDatumu, "", "y")) _
                          .AddMonths(-CisloMezi(MaskaDatumu, "y", "M")) _
                          .AddDays(-CisloMezi(MaskaDatumu, "M", "d")) _
                          .AddHours(-CisloMezi(MaskaDatumu, "d", "h")) _
                          .AddMinutes(-CisloMezi(MaskaDatumu, "h", "m")) _
                          .AddSeconds(-CisloMezi(MaskaDatumu, "m", "s"))
                End If
            End If
        Catch ex As Exception

        End Try
        Return NH

    End Function
    ''' <summary>
    ''' Converts the text between the first occurrence of Ch1 and the first occurrence of Ch2 to an
    ''' integer. With an empty Ch1, the text before Ch2 is read. For example, "8d16h32m08s" with "d"
    ''' and "h" gives 16.
    ''' </summary>
    Public Function CisloMezi(ByVal T As String, ByVal Ch1 As String, ByVal Ch2 As String) As Integer
        'Zjištění hodnoty ohraničené znaky Ch1 a Ch2
        'vstup:    "8d16h32m08s" , "d", "m"
        'výstup:   16
        Dim Retval As Integer = 0
        Dim ch1pos As Integer = 0
        Dim ch2pos As Integer = 0
        Try
            ' IndexOf is case-sensitive. If Ch1 is not found, its position of -1 makes the read
            ' start at the beginning of T. For example, "5h" with "d" and "h" gives 5.
            ch1pos = T.IndexOf(Ch1)
            ch2pos = T.IndexOf(Ch2)
            If Ch1 = "" Then
                ch1pos = -1
                Retval = CType(T.Substring(0, ch2pos), Integer)
                Return Retval
            Else
                ' The markers must be adjacent in the mask. Otherwise the extracted text still
                ' contains other letters, the conversion throws, and 0 is returned. A missing Ch2
                ' gives a negative length with the same result.
                Retval = CType(T.Substring(ch1pos + 1, ch2pos - ch1pos - 1), Integer)
            End If
        Catch ex As Exception

        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Builds a new opaque bitmap pixel by pixel; the alpha channel of the source is not carried
    ''' over. The caller owns and must dispose both bitmaps.
    ''' </summary>
    Public Function ConvertToGrayscale(ByVal source As Bitmap) As Bitmap
        Dim bm As New Bitmap(source.Width, source.Height)
        Dim x As Integer = 0
        Dim y As Integer = 0
        For y = 0 To bm.Height - 1
            For x = 0 To bm.Width - 1
                Dim c As Color = source.GetPixel(x, y)
                ' The weights 0.3, 0.59 and 0.11 sum to 1, so luma stays within 0 to 255. For
                ' example, pure red (255,0,0) becomes gray level 77.
                Dim luma As Integer = CInt(c.R * 0.3 + c.G * 0.59 + c.B * 0.11)
                bm.SetPixel(x, y, Color.FromArgb(luma, luma, luma))
            Next
        Next

        Return bm
    End Function
    Public Function GetBitmap(ByVal Filename As String) As Bitmap
        'Načtení bitmapy ze souboru do paměti,
        'protože metoda Bitmap.FromFile zamyká soubory.
        Dim Retval As Bitmap = Nothing
        Dim FS As System.IO.FileStream = Nothing
        Dim FileSizeB As Long = 0
        Dim ArrImageBytes() As Byte = Nothing
        Dim MS As System.IO.MemoryStream = Nothing
        Try
            ' The whole file is copied into memory and the stream is closed before decoding, so
            ' the photo file is not held open while the bitmap exists.
            FS = New IO.FileStream(Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            FileSizeB = FS.Length
            ReDim ArrImageBytes(FileSizeB)
            FS.Read(ArrImageBytes, 0, FileSizeB)
            FS.Close()
            MS = New IO.MemoryStream(ArrImageBytes)
            ' The MemoryStream is left open because GDI+ reads from the stream for as long as the
            ' bitmap lives. On any failure Nothing is returned, so callers must test for it.
            Retval = New Bitmap(MS)
        Catch ex As Exception

        End Try
        Return Retval
    End Function

#End Region 'Advanced features

#Region "Serializace"
    ''' <summary>
    ''' Lets the user pick a saved change list and deserializes it with SOAP, using SOAPbinder to
    ''' resolve types. An empty list is returned on cancel or on a SerializationException.
    ''' </summary>
    Public Function GetChangesFromFile() As Collections.ArrayList
        Dim Formatter As Runtime.Serialization.IFormatter
        Formatter = New SoapFormatter()
        Dim FileName As String = ""
        Dim F As IO.Stream
        ' This local list shadows the module field of the same name, so loading never changes the
        ' shared list. The caller decides what to do with the result.
        Dim SeznamZmen As New ArrayList
        Dim Stavajici As ArrayList = New ArrayList
        Dim SB As SOAPbinder = New SOAPbinder
        Dim Advancedfeature As String = ""
        Dim Novahodnota As String = ""
        Dim ofd As New OpenFileDialog
        If Directory.Exists(My.Settings.SOAPLastUsedDir) Then ofd.InitialDirectory = My.Settings.SOAPLastUsedDir
        ofd.Filter = MDXML.Get_MessagesByID(38, "")
        Try
            If ofd.ShowDialog = DialogResult.OK Then
                FileName = ofd.FileName
                F = New FileStream(FileName, FileMode.Open)
                Try
                    'Deserializace souboru do seznamu změn

                    Formatter.Binder = SB
                    SeznamZmen = CType(Formatter.Deserialize(F), ArrayList)
                    ' Lists in the older PopisZmen_v2 format are detected by their first element
                    ' only. Each entry is then rebuilt as a PopisZmen.
                    If SeznamZmen.Count > 0 AndAlso TypeOf (SeznamZmen(0)) Is EXIFeditor.PopisZmen_v2 Then
                        MsgBox(MDXML.Get_MessagesByID(69, ""), MsgBoxStyle.Information)
                        For Each z As EXIFeditor.PopisZmen_v2 In SeznamZmen
                            Try
                                Novahodnota = z.NovaHodnota
                                ' In the older format a value starting with "<<" was a whole
                                ' advanced-feature string. It is kept as the feature, and its
                                ' second ";" field becomes the plain value. For example,
                                ' "<<$SR;p1;p2>>" gives the value "p1".
                                If Novahodnota.StartsWith("<<") Then
                                    Advancedfeature = Novahodnota
                                    Novahodnota = Novahodnota.Split(";"c)(1)
                                Else
                                    Advancedfeature = Nothing
                                End If
                                Dim newtag As String = MDXML.ConvertFromOldType(CType((z.Tag), String))
                                ' Entries whose tag ConvertFromOldType cannot map, or whose
                                ' conversion throws, are silently dropped from the result.
                                If newtag IsNot Nothing Then Stavajici.Add(New EXIFeditor.PopisZmen(z.Tag, z.Nazev, newtag, z.StaraHodnota, Novahodnota, Advancedfeature))
                            Catch ex As Exception

                            End Try
                        Next
                        SeznamZmen = Stavajici
                    End If

                Catch ex As SerializationException
                    MsgBox(ex.Message)
                Finally
                    F.Close()
                End Try
            End If
        Catch ex As Exception
            basicWindow.StatusBar.Text = ex.Message
        End Try
        Return SeznamZmen

    End Function

    ''' <summary>
    ''' Returns the chosen path after a successful write, or an empty string on cancel or error.
    ''' FileMode.Create overwrites an existing file, and closing the stream a second time in Finally
    ''' is allowed by Stream.
    ''' </summary>
    Public Function SaveChangesToFile(ByVal SeznamZmen As ArrayList) As String
        Dim Nazev As String = ""
        Dim Filename As String = ""
        Dim SF As SoapFormatter = New SoapFormatter
        Dim s As Stream = Nothing
        Dim sfd As New SaveFileDialog
        sfd.Filter = MDXML.Get_MessagesByID(38, "")
        Try
            If Not sfd.ShowDialog = DialogResult.OK Then Return ""
            Filename = sfd.FileName
            s = New FileStream(Filename, FileMode.Create)
            SF.Serialize(s, SeznamZmen)
            s.Close()
            Nazev = Filename
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If s IsNot Nothing Then s.Close()
        End Try
        Return Nazev

    End Function
#End Region 'Serializace

#Region "Jazyk aplikace"
    Public Function SetLanguage() As Boolean
        'Nastavení jazyka podle command line
        'Return: False pri default Enu
        Dim lparam As String = "en"
        Dim sPrefix As String = "/lang="
        Dim jazyk As String = ""
        Dim WholeVal As CultureInfo = Nothing
        Try
            ' The prefix match is case-insensitive and the last /lang= argument wins. The value
            ' keeps its original case.
            For Each s As String In My.Application.CommandLineArgs
                If s.ToLower.StartsWith(sPrefix) Then jazyk = s.Remove(0, sPrefix.Length)
            Next
            If Not jazyk = "" Then
                lparam = jazyk
                ' CreateSpecificCulture turns a neutral name into a specific culture, for example
                ' "cs" into cs-CZ. Both the UI culture and the formatting culture change, which
                ' affects later date and number parsing on this thread.
                WholeVal = CultureInfo.CreateSpecificCulture(lparam)
                Thread.CurrentThread.CurrentUICulture = WholeVal
                Thread.CurrentThread.CurrentCulture = WholeVal
                Return True
            Else
                ' An unknown culture name throws inside the Try. The function then ends without a
                ' Return and yields False, the same result as having no /lang= argument.
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function
#End Region 'Jazyk aplikace

#Region "Menu"
    Public Sub RegisterContextMenu()
        'Nastavení kontextového menu ShellEx v Explorer.
        Dim _ShellExtParamater As String = String.Format("""{0}"" ""%L""", Application.ExecutablePath)

        ' Registration is bound to the "jpegfile" class, so the verb appears only for files
        ' associated with that class. Turning the setting off removes the verb under the same
        ' name.
        If My.Settings.RegisterContextMenu Then
            FileShellExplorer.Register("jpegfile", My.Settings.ContextMenuName, My.Settings.ContextMenuLabel, _ShellExtParamater)
        Else
            FileShellExplorer.Unregister("jpegfile", My.Settings.ContextMenuName)
        End If
    End Sub
#End Region 'Menu

#Region "Time zone"
    Public Function GetTimezoneID() As Integer
        Dim iRetVal As Integer = -1
        Try
            ' Returns -1 when the custom time zone is off, or when no record matches the stored
            ' ID, because indexing (0) on an empty result throws.
            If My.Settings.geotagger_gpx_timezone_custom Then iRetVal = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).ID
        Catch ex As Exception

        End Try
        Return iRetVal
    End Function
    Public Function GetTimezoneOffset(Optional ByVal GetOffsetForDate As Date = Nothing) As Decimal
        Dim Retval As Decimal = Nothing
        Dim tz As TimeSpan = Nothing
        Try
            ' An omitted Date arrives as its default value and is replaced with the current time.
            ' The local offset is taken for that date, so daylight saving applies. For example, a
            ' UTC+1 zone in summer gives 2.
            If GetOffsetForDate = Nothing Then GetOffsetForDate = Now
            If My.Settings.geotagger_gpx_timezone_custom Then
                ' A custom zone returns its stored offset regardless of the date. Any failure
                ' returns 0, which is indistinguishable from UTC.
                Retval = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).TimeOffset
            Else
                'Spočítání globálního TZoffsetu (default)
                tz = TimeZone.CurrentTimeZone.GetUtcOffset(GetOffsetForDate)
                Retval = tz.TotalHours
            End If
        Catch ex As Exception

        End Try
        Return Retval
    End Function
    Public Function GetTimezoneString(Optional ByVal GetOffsetForDate As Date = Nothing) As String
        Dim Retval As String = ""
        Dim tz As TimeSpan = Nothing
        Dim DST As String = ""
        Try
            If My.Settings.geotagger_gpx_timezone_custom Then
                Retval = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).Time_zone
            Else
                'Spočítání globálního TZoffsetu (default)
                If GetOffsetForDate = Nothing Then GetOffsetForDate = Now
                tz = TimeZone.CurrentTimeZone.GetUtcOffset(GetOffsetForDate)
                If TimeZone.CurrentTimeZone.IsDaylightSavingTime(GetOffsetForDate) Then DST = ",DST"
                ' The sign is written explicitly and fractional offsets keep their decimals. For
                ' example, -5 gives "default [GMT-5]", and +2 in summer time gives "default
                ' [GMT+2,DST]".
                If tz.TotalHours < 0 Then
                    Retval = String.Format("default [GMT-{0}{1}]", Math.Abs(tz.TotalHours), DST)
                Else
                    Retval = String.Format("default [GMT+{0}{1}]", tz.TotalHours, DST)
                End If

            End If
        Catch ex As Exception

        End Try
        Return Retval
    End Function

#End Region
    ''' <summary>
    ''' Collects each log entry whose result is not "OK" (case-insensitive) as "operation:result"
    ''' and joins them with "; ". An empty string means every entry succeeded or the list was empty.
    ''' If an entry cannot be read, the exception message is returned instead.
    ''' </summary>
    Public Function LogComplete(ByVal logList As ArrayList) As String
        Dim Retval As String = ""
        Dim LoglistError As New ArrayList
        Try
            For Each lg As EXIFeditor.Metadata.Log In logList
                If Not lg.vysledek.ToUpper = "OK" Then LoglistError.Add(String.Format("{0}:{1}", lg.operace, lg.vysledek))
            Next
            If LoglistError.Count > 0 Then
                Retval = Join(LoglistError.ToArray, "; ")
            End If
        Catch ex As Exception
            Retval = ex.Message
        End Try
        Return Retval
    End Function
#Region "getversion"

#Region "Kontrola verze"
    Public Function CheckVersion() As String
        'aktualizuje version.txt a webpage
        Dim wc As New WebClient
        Dim MyCredentialsCache As System.Net.CredentialCache = Nothing
        Dim MyCredential As System.Net.NetworkCredential = Nothing
        Dim username As String = ""
        Dim pass As String = ""
        Dim domain As String = ""
        Dim Retval As String = ""
        ' The update address is a format template from settings, with {0} filled by a fixed name.
        Dim UpdateInfo As String = String.Format(My.Settings.NewVersionURL, "MetaEditor")
        Dim ErrorInfo As String = ""
        Try
            Retval = wc.DownloadString(UpdateInfo)
        Catch ex As Exception
            ErrorInfo = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' DoEvents lets the window repaint after the error box before the proxy login dialog
        ' opens.
        Application.DoEvents()
        If Not ErrorInfo = "" Then
            'Neuspěšný pokus , asi proxyserver otestujeme přihlašovacíí údaje:
            Dim PL As New ProxyLogin
            If PL.ShowDialog = DialogResult.OK Then
                If PL.UsernameTextBox.Text.Contains("\") Then
                    domain = PL.UsernameTextBox.Text.Split("\"c)(0)
                    username = PL.UsernameTextBox.Text.Split("\"c)(1)
                Else
                    username = PL.UsernameTextBox.Text
                End If
                pass = PL.PasswordTextBox.Text
                MyCredentialsCache = New System.Net.CredentialCache
                MyCredential = New System.Net.NetworkCredential(username, pass, domain)
                MyCredentialsCache.Add(New System.Uri(UpdateInfo), "basic", MyCredential)
                ' The credentials are set on the WebClient's proxy and the download is retried
                ' once. A second failure only records its message.
                wc.Proxy.Credentials = MyCredential
                Try
                    Retval = wc.DownloadString(UpdateInfo)
                Catch ex As Exception
                    ErrorInfo = ex.Message
                End Try
            End If
        End If
        ' An empty result, whether from a cancelled login or a failed retry, triggers message 42
        ' with the last error text in parentheses.
        If Retval = "" Then
            MsgBox(MDXML.Get_MessagesByID(42, "") & vbCrLf & "(" & ErrorInfo & ")", MsgBoxStyle.Information)
        End If
        Return Retval
    End Function

    Public Function OnlineVerzeJeNovejsi(ByVal OnlineVerze As String) As Boolean
        Dim CurrentVerze(3) As Integer
        Dim Ivx As Integer = 0
        Dim vResult As System.Version = Nothing
        'Vrací TRUE, když je online verze VYŠŠÍ než je stavající verze
        'převedení stavající verze
        Try
            ' Up to four dot-separated integers are read. Missing parts stay 0, so "2.1" becomes
            ' 2.1.0.0. A fifth part or a non-numeric part throws and yields False.
            For Each Ver As String In OnlineVerze.Split("."c)
                CurrentVerze(Ivx) = CType(Ver, Integer)
                Ivx += 1
            Next
            vResult = New System.Version(CurrentVerze(0), CurrentVerze(1), CurrentVerze(2), CurrentVerze(3))
            ' Only a strictly greater online version returns True. An equal version returns False.
            Return vResult.CompareTo(My.Application.Info.Version) > 0
        Catch ex As Exception

        End Try
        Return False
    End Function

#End Region 'getversion

#End Region
    Public Function isThereTIFF(ByVal SeznamSouboruProZapis As ArrayList) As Boolean
        'Kontrola, zdali je v seznamu souboru tiff
        Dim Retval As Boolean = False
        Dim Extension As String = ""
        Try
            For Each fn As String In SeznamSouboruProZapis
                ' The extension is compared in lower case, so ".TIF" and ".Tiff" also match. The
                ' loop does not stop at the first match, but the result is the same.
                Extension = Path.GetExtension(fn).ToLower
                If Extension = ".tif" Or Extension = ".tiff" Then Retval = True
            Next
        Catch ex As Exception

        End Try
        Return Retval
    End Function


End Module
