Imports System.Runtime.Serialization, System.Runtime.Serialization.Formatters.Soap

''' <summary>
''' Holds the editor's shared state and the helper routines that the main window and dialogs call.
''' Module-level lists carry the pending tag changes and the photos, and the MDXML object supplies
''' localized message texts, tag-type conversion and timezone records, so it must be assigned before
''' most helpers run. The helpers keep the recent-files menu in step with the settings, read images
''' without locking their files, expand the advanced-feature macros on a change record, save and
''' load change lists as SOAP files (upgrading the old record type on load), and resolve the
''' timezone the geotagger uses. They also check for a newer program version, turn edit controls
''' into change records, and report failed log entries. Nearly every routine catches its own
''' exceptions and returns a neutral default ("", 0, -1, False or Nothing) instead of propagating
''' them.
''' </summary>
Public Module funkce
    ''' <summary>
    ''' Change records (PopisZmen) read by index in TagVSeznamuZmen; it is public so other code can
    ''' fill and clear it.
    ''' </summary>
    Public SeznamZmen As New ArrayList
    Public SeznamFotek As New ArrayList
    Public ApplyToAllDate As Boolean = False
    ''' <summary>
    ''' Source of localized messages (looked up by numeric ID), old-to-new tag conversion and
    ''' timezone rows; GetFileInfo, GetChangesFromFile, SaveChangesToFile, CheckVersion and the
    ''' timezone helpers all dereference it.
    ''' </summary>
    Public MDXML As MDXMLclass = Nothing

    'promenne pro bindovani editacnich prvku z AllIFD při preklikavani mezi radky
    'musi byt globalni, jinak selze nejakym zpusobem po docasnem vlozeni textBoxu
    Public editControl_tb As Textbox_UCS2 = Nothing
    Public editControl_dtp As DateTimePicker = Nothing
    Public editControl_btn As Button = Nothing
    Public editControl_cb As ComboBox = Nothing

    'funkce
    Public Function GetWorkdir() As String
        ' Returns "" instead of throwing if the application directory cannot be read.
        Dim ret As String = ""
        Try
            ret = My.Application.Info.DirectoryPath
        Catch ex As Exception

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns the Hodnota of the item selected in the main window's file list. With no selection
    ''' the cast yields Nothing, the member access throws, the message goes to the status bar and ""
    ''' is returned.
    ''' </summary>
    Public Function GetCurrentFileName() As String
        Dim ret As String = ""
        Try
            ret = CType(basicWindow.filelist.SelectedItem, ComboboxItem_ex).Hodnota
        Catch ex As Exception
            basicWindow.StatusBar.Text = ex.Message
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Builds a unique temp path with a chosen extension. It returns "" if any step fails.
    ''' </summary>
    Public Function GetTempFilename(ByVal Extension As String) As String
        Dim newTempFolder As String = ""
        Dim newTempFile As String = ""
        Dim ret As String = ""
        Try
            ' GetTempFileName creates a real zero-byte file to reserve a unique name, so it is
            ' deleted at once and only its name is reused.
            ret = IO.Path.GetTempFileName
            IO.File.Delete(ret)

            newTempFolder = IO.Path.GetDirectoryName(ret)
            newTempFile = IO.Path.GetFileName(ret)
            ' The product name is prefixed and the extension replaced, so the returned path is not
            ' the file that was reserved and deleted above.
            newTempFile = My.Application.Info.ProductName & "_" & newTempFile
            newTempFile = IO.Path.ChangeExtension(newTempFile, Extension)

            ret = newTempFolder & "\" & newTempFile
        Catch ex As Exception

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Shows the options form modally; control returns only after the user closes it.
    ''' </summary>
    Public Sub Options()
        With New frmOptions
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Returns the Tag of the checked RadioButton among the direct children of the container,
    ''' converted to Integer. If several are checked the last one wins; if none is checked, or a Tag
    ''' cannot be converted, the result is 0.
    ''' </summary>
    Public Function GetCheckedRB(ByVal NadrizenyPrvek As Control) As Integer
        Dim retTAG As Integer = 0
        Try
            For Each x As Control In NadrizenyPrvek.Controls
                If TypeOf x Is RadioButton Then
                    If DirectCast(x, RadioButton).Checked Then
                        retTAG = x.Tag
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return retTAG
    End Function

    ''' <summary>
    ''' Checks every direct-child RadioButton whose Tag equals iTag; controls inside nested
    ''' containers are not visited. A Tag that cannot be compared ends the loop silently through the
    ''' catch.
    ''' </summary>
    Public Sub SetCheckedRB(ByVal NadrizenyPrvek As Control, ByVal iTag As Integer)
        Dim x As Control
        Try
            For Each x In NadrizenyPrvek.Controls

                If TypeOf x Is RadioButton Then

                    If DirectCast(x, RadioButton).Tag = iTag Then
                        DirectCast((x), RadioButton).Checked = True
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the last record in SeznamZmen whose Tag matches, or -1 when there is
    ''' none. The loop does not stop at the first hit, so with duplicate tags the highest index is
    ''' returned.
    ''' </summary>
    Public Function TagVSeznamuZmen(ByVal Tag As String) As Integer
        TagVSeznamuZmen = -1
        Dim PZ As PopisZmen = Nothing
        For i As Integer = 0 To SeznamZmen.Count - 1
            PZ = SeznamZmen.Item(i)
            If PZ.Tag = Tag Then
                TagVSeznamuZmen = i
            End If
        Next
    End Function


#Region "Nastaveni - tab - Recent files"

    ''' <summary>
    ''' Rebuilds the recent-files drop-down from the settings, optionally promoting NewFilename, and
    ''' then writes the list back. When NewFilename is already listed at position k &gt; 0, the
    ''' current first entry moves to slot 1 and the rest keep their order. Example: [A,B,C,D] with D
    ''' gives [D,B,C,D], then removing index 3 gives [D,B,C], then inserting A at 1 gives [D,A,B,C].
    ''' A new name is simply inserted at the front.
    ''' </summary>
    Public Sub UpdateRecentFiles(Optional ByVal NewFilename As String = "")
        Dim rFiles As New ArrayList
        Dim tsi As ToolStripItem = Nothing
        Dim i As Integer = 1

        Dim FirstToNext As Integer = 0
        Dim pom As String = ""

        ' Clearing the menu first means each call replaces the menu rather than appending to it.
        basicWindow.ToolStripSplitButton7.DropDownItems.Clear()

        Try
            For Each sFN As String In My.Settings.RecentFiles
                rFiles.Add(sFN)
            Next
            If Not NewFilename = "" Then
                If rFiles.Contains(NewFilename) Then
                    If Not rFiles.Item(0) = NewFilename Then
                        FirstToNext = rFiles.IndexOf(NewFilename)
                        pom = rFiles.Item(0)
                        rFiles.Item(0) = NewFilename
                        rFiles.RemoveAt(FirstToNext)
                        rFiles.Insert(1, pom)
                    End If
                Else
                    rFiles.Insert(0, NewFilename)
                End If
            End If

        Catch ex As Exception
            ' If the stored collection cannot be read (for example it is Nothing), it is replaced
            ' with an empty one so the Clear and Add below have something to work on; rFiles keeps
            ' whatever was copied before the failure.
            My.Settings.RecentFiles = New System.Collections.Specialized.StringCollection
        End Try

        ' Menu captions are numbered from 1. The full path goes into Tag, Name and ToolTip, and
        ' tsi_Click reads it back from Tag.
        For Each sz As String In rFiles
            tsi = basicWindow.ToolStripSplitButton7.DropDownItems.Add(GetFileNameRecent(i, sz))
            With tsi
                .Tag = sz
                .ToolTipText = sz
                .Image = My.Resources.iphoto_16px
                .Name = sz
            End With
            AddHandler tsi.Click, AddressOf tsi_Click
            basicWindow.ToolStripSplitButton7.DropDownItems.Add(tsi)
            tsi = Nothing
            i += 1
        Next

        'ulozeni do nastaveni
        My.Settings.RecentFiles.Clear()
        ' The menu above shows every entry in rFiles, but only the first MaxRecentFiles entries
        ' are stored back. The trimming therefore shows in the menu only after the next rebuild.
        i = 0
        For Each sz As String In rFiles
            If i < My.Settings.MaxRecentFiles Then 'maximální počet ukládaných názvů souboru do nastaveni

                My.Settings.RecentFiles.Add(sz)

            End If
            i += 1
        Next

        'save changes
        Try
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Caption text such as "2: photo.jpg": the position followed by the file name without its
    ''' folder.
    ''' </summary>
    Private Function GetFileNameRecent(ByVal i As Integer, ByVal FN As String) As String
        Dim ret As String = String.Format("{0}: {1}", i, IO.Path.GetFileName(FN))
        Return ret
    End Function

    ''' <summary>
    ''' Handles a click on a recent-file item. It adds the file to the main file list if it is
    ''' absent, selects it and refreshes the dependent buttons and photo list.
    ''' </summary>
    Private Sub tsi_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fn As String = CType(sender, ToolStripItem).Tag
        Dim filelistIndex As Integer
        If Not basicWindow.ExistujeVSeznamu(fn) Then

            basicWindow.filelist.Items.Add(New ComboboxItem_ex(IO.Path.GetFileName(fn), fn))

        End If

        ' The entry is found by its displayed file name, not by its full path. FindString matches
        ' by prefix, so the first entry whose text begins with that name is selected.
        filelistIndex = basicWindow.filelist.FindString(IO.Path.GetFileName(fn))
        basicWindow.filelist.SelectedIndex = filelistIndex

        ' The two toolbar buttons are enabled only while the file list holds at least one item.
        basicWindow.ToolStripButton9.Enabled = Not (basicWindow.filelist.Items.Count.Equals(0))
        basicWindow.ToolStripButton10.Enabled = Not (basicWindow.filelist.Items.Count.Equals(0))
        basicWindow.SeznamFotekUpdate()
    End Sub
#End Region

#Region "Prevod dec na hex"
    ''' <summary>
    ''' Converts a positive Integer to upper-case hexadecimal by repeated division by 16, storing
    ''' each remainder digit and reversing the digits at the end. Zero or negative input makes the
    ''' logarithm infinite or NaN, the Integer conversion throws, and "" is returned.
    ''' </summary>
    Public Function Dec2Hex(ByVal DecNum As Integer) As String
        Dim n As Integer
        Dim ret As String = ""

        ' DecNum is already an Integer, so this test is always passed.
        If Not IsNumeric(DecNum) Then Return ""

        Dim HexPole As String(,)
        Dim X2 As String
        Dim i As Integer, n2 As Integer
        Try

            ' Digit count estimated as log16(DecNum) + 1 and rounded into an Integer, which can be
            ' one larger than needed. For 255, log16 is about 1.998, so n becomes 3.
            n = Math.Log(DecNum) / Math.Log(16) + 1 'instruckce pro prevod na Base 16 logaritm

            ReDim HexPole(n, 2)

            HexPole(0, 1) = CStr(DecNum)
            i = 1

            X2 = ""
            ' Row 0 holds the running quotient; each row i stores the next quotient and the
            ' remainder digit. For 255: i=1 gives quotient 15 and digit F, i=2 gives quotient 0
            ' and digit F, i=3 gives quotient 0 and digit 0, so X2 is "FF0".
            For i = 1 To UBound(HexPole, 1)
                HexPole(i, 1) = (CInt(HexPole(i - 1, 1))) \ 16
                n2 = (CInt(HexPole(i - 1, 1))) Mod 16
                Select Case n2
                    Case 10
                        HexPole(i, 2) = "A"
                    Case 11
                        HexPole(i, 2) = "B"
                    Case 12
                        HexPole(i, 2) = "C"
                    Case 13
                        HexPole(i, 2) = "D"
                    Case 14
                        HexPole(i, 2) = "E"
                    Case 15
                        HexPole(i, 2) = "F"
                    Case Else
                        HexPole(i, 2) = CStr(n2)
                End Select

                X2 = X2 & HexPole(i, 2)
            Next

            ret = StrReverse(X2)
            ' Reversing "FF0" gives "0FF". Trimming the leading zeros that come from the
            ' overestimated digit count leaves "FF".
            ret = ret.TrimStart("0")
        Catch ex As Exception

        End Try

        Return ret
    End Function

#End Region

#Region "Info"
    ''' <summary>
    ''' Opens the image to read its pixel format and dimensions, then formats these with the file
    ''' size and last-write time through localized message 61 (placeholders {0}..{4}). It returns ""
    ''' if the file cannot be opened or decoded, or if MDXML is not set.
    ''' </summary>
    Public Function GetFileInfo(ByVal FileName As String) As String
        Dim ret As String = ""
        Dim f As IO.FileInfo = Nothing
        Dim FVelikost As String = ""
        Dim FModifikace As Date = New Date
        Dim NacteniFotky As System.IO.FileStream = Nothing
        Dim FotkaBmp As System.Drawing.Bitmap = Nothing
        Dim BMD As System.Drawing.Imaging.BitmapData = Nothing
        Dim IA As System.Drawing.Imaging.ImageAttributes = Nothing

        Dim FW As Integer = 0
        Dim FH As Integer = 0
        Dim pxFormat As System.Drawing.Imaging.PixelFormat

        Dim s As String = ""

        pxFormat = Imaging.PixelFormat.Undefined

        Try
            NacteniFotky = New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            FotkaBmp = Bitmap.FromStream(NacteniFotky)
            f = My.Computer.FileSystem.GetFileInfo(FileName)

            ' Sizes under 1 MiB are shown in KB, larger ones in MB, both rounded to one decimal.
            ' For example, 512000 bytes gives "500 KB" and 3145728 bytes gives "3 MB".
            If (f.Length / 1048576) < 1 Then
                FVelikost = Math.Round(f.Length / 1024, 1) & " KB"
            Else
                FVelikost = Math.Round(f.Length / 1048576, 1) & " MB"
            End If

            FModifikace = f.LastWriteTime

            FW = FotkaBmp.Width
            FH = FotkaBmp.Height
            pxFormat = FotkaBmp.PixelFormat

            s = pxFormat.ToString

            ret = String.Format(MDXML.Get_MessagesByID(61, ""), s, FW, FH, FVelikost, FModifikace)


            NacteniFotky.Close()
            ' Setting both references to Nothing after releasing them stops the Finally block from
            ' closing or disposing them a second time.
            NacteniFotky = Nothing
            FotkaBmp.Dispose()
            FotkaBmp = Nothing 'nutne vuci chybe "Out of memory"
        Catch ex As Exception

        Finally
            ' Releases the stream and bitmap on the failure path, so the file and the bitmap's
            ' memory are not left held when decoding or formatting throws.
            If NacteniFotky IsNot Nothing Then NacteniFotky.Close()
            If FotkaBmp IsNot Nothing Then FotkaBmp.Dispose()
        End Try


        Return ret
    End Function
#End Region

#Region "Advanced features"

    ''' <summary>
    ''' Expands an advanced-feature macro stored in AdvancedFeature. The text between "&lt;&lt;" and
    ''' "&gt;&gt;" is split on ";": segment 1 names the $SM macro, segment 2 is the argument and
    ''' segment 3 the $SR replacement, with surrounding quotes trimmed. The string and date
    ''' operations start from StaraHodnota, the old value. The checks run in sequence, so when
    ''' several keywords match, the last matching one decides the result. Any exception returns
    ''' iString as it stood at that moment.
    ''' </summary>
    Public Function ProcessAFValue(ByVal z As PopisZmen,
                                   Optional ByVal Filename As String = "",
                                   Optional ByVal MData As Hashtable = Nothing) As Object
        'zpracovani PopisZmen.AF

        Dim iString As Object
        Dim af As String = ""
        Dim AFmacro As AF_macros


        ' Default result: the new value unchanged. It is returned when AdvancedFeature is not a
        ' "<<$" macro, and also when AdvancedFeature is Nothing, because StartsWith then throws
        ' into the catch.
        iString = z.NovaHodnota
        af = z.AdvancedFeature
        ProcessAFValue = Nothing

        'promenne pro pozdejsi praci s datumem
        Dim iDate As Date = Nothing
        Dim uDate As Date = Nothing
        Dim iStartIndex As Integer = 0
        Dim iEndIndex As Integer = 0

        Dim DateArr() As String

        Try
            'kontrola klicoveho slova v poli AF
            If Not af.StartsWith("<<$") Then
                Return z.NovaHodnota
            End If

            'pro zpracovani (nejen) retezcu potrebujeme vždy původní hodnotu stringu
            'bereme ji z popisZmen, kde je vždy původní hodnota uložena
            ProcessAFValue = z.StaraHodnota

            iStartIndex = af.IndexOf("<<") + 2
            iEndIndex = af.IndexOf(">>")
            ' Example: for <<$SR;;"a";"b">>, iStartIndex is 2 and the inner text "$SR;;"a";"b""
            ' splits into ["$SR", "", "\"a\"", "\"b\""]. Segments 2 and 3 become a and b after
            ' trimming.
            DateArr = af.Substring(iStartIndex, iEndIndex - iStartIndex).Split(";")


            'vyhledani hodnot retezce, kde je treba neco doplnit/nahradit

            'kdyz je mozne zpracovat + Seroj Addition (SAA)
            If af.Contains("$SAA") Then
                ' $SAA appends the argument to the old value and $SAB prepends it; with old value
                ' "IMG" and argument "_x" the results are "IMG_x" and "_xIMG".
                iString = ProcessAFValue & DateArr(2).Trim(Chr(34))

            End If
            'kdyz je mozne zpracovat + Seroj Addition Before (SAB)
            If af.Contains("$SAB") Then
                iString = DateArr(2).Trim(Chr(34)) & ProcessAFValue

            End If

            If af.Contains("$SR") Then
                ' Replaces every occurrence of segment 2 in the old value with segment 3.
                iString = ProcessAFValue.Replace(DateArr(2).Trim(Chr(34)), DateArr(3).Trim(Chr(34)))
            End If

            ' $SCU and $SCL turn the old value to upper or lower case; when both appear, $SCL runs
            ' last and wins.
            If af.Contains("$SCU") Then
                iString = ProcessAFValue.ToUpper
            End If
            If af.Contains("$SCL") Then
                iString = ProcessAFValue.ToLower
            End If

            'kdyz je mozne zpracovat metodu $SM
            If af.Contains("$SM") Then
                ' $SM delegates to AF_macros with the macro name from segment 1 and the photo's
                ' file name, so its result can differ for each file.
                AFmacro = New AF_macros()

                iString = AFmacro.GetStringValue(DateArr(1), Filename)
            End If

            'kdyz je mozne zpracovat datum + DA (Date Add) 
            If af.Contains("$DA") Then
                'rozlozim si retezec $DA na vsechny segmenty hodnoty, ktere se nachazeji v AF
                ' s vyjimkou tagu $DA. Hodnoty pak jsou obsazeny v promenne DateArr

                iString = DateArr(2).Trim(Chr(34))  'odstranim nahradu, aby v SwitchStruct 'iString' nebylo textove pole "$DA"

                ' The old value must convert to Date. If it does not, the exception leaves iString
                ' holding the raw argument text.
                uDate = CType(ProcessAFValue, Date)

                ' The argument is read as a unit string such as "1y2M3d4h5m6s"; each CisloMezi
                ' call takes the number between two unit letters. This example adds 1 year, 2
                ' months, 3 days, 4 h, 5 min and 6 s. Capital M means months and small m means
                ' minutes.
                iDate = uDate.AddYears(CisloMezi(iString, "", "y"))

                iDate = iDate.AddMonths(CisloMezi(iString, "y", "M"))

                iDate = iDate.AddDays(CisloMezi(iString, "M", "d"))

                iDate = iDate.AddHours(CisloMezi(iString, "d", "h"))
                iDate = iDate.AddMinutes(CisloMezi(iString, "h", "m"))
                iDate = iDate.AddSeconds(CisloMezi(iString, "m", "s"))

                iString = iDate
            End If
            'kdyz je mozne zpracovat datum + DS Date subtract
            If af.Contains("$DS") Then
                iString = DateArr(2).Trim(Chr(34))  'odstranim nahradu, aby v SwitchStruct 'iString' nebylo textove pole "$DA"

                ' Same parsing as $DA, with every component negated so the shift goes backwards.
                uDate = CType(ProcessAFValue, Date)

                iDate = uDate.AddYears(-CisloMezi(iString, "", "y"))

                iDate = iDate.AddMonths(-CisloMezi(iString, "y", "M"))

                iDate = iDate.AddDays(-CisloMezi(iString, "M", "d"))

                iDate = iDate.AddHours(-CisloMezi(iString, "d", "h"))
                iDate = iDate.AddMinutes(-CisloMezi(iString, "h", "m"))
                iDate = iDate.AddSeconds(-CisloMezi(iString, "m", "s"))

                iString = iDate
            End If
        Catch ex As Exception

        End Try

        ' Returns an Object: a String for the text operations, a Date for $DA/$DS, or whatever
        ' AF_macros returns for $SM.
        Return iString
    End Function

    ''' <summary>
    ''' Returns the integer written between the first occurrence of Ch1 and the first occurrence of
    ''' Ch2 in T, or from the start of T when Ch1 is "". For "1y2M3d" with Ch1 "y" and Ch2 "M" the
    ''' result is 2. A missing marker, a negative length or non-numeric text ends in the catch and
    ''' the result stays 0.
    ''' </summary>
    Public Function CisloMezi(ByVal T As String, ByVal Ch1 As String, ByVal Ch2 As String) As Integer
        'funkce je navazana na funkci 'ProcessAFvalue',
        'ktera rozklada retezec do podretezcu a
        ' vraci jejich hodnotu (typ String)

        'nemuzeme "chytat" Ch1="" a Ch2="" !!! - je to osetreno try-Catch

        Dim iStartIndex As Integer = 0
        Dim iEndIndex As Integer = 0
        Dim iNumer As Integer = 0

        Try

            iStartIndex = T.IndexOf(Ch1)
            iEndIndex = T.IndexOf(Ch2)

            ' IndexOf("") returns 0, which would cut off the first character, so an empty Ch1 is
            ' treated separately as "from the beginning".
            If Ch1 = "" Then
                iStartIndex = -1
                iNumer = T.Substring(0, iEndIndex)
            Else
                iNumer = T.Substring(iStartIndex + 1, iEndIndex - iStartIndex - 1)

            End If
        Catch

        End Try

        Return iNumer
    End Function


#End Region


    'zmena fotky na cernobilou (grayscale)
    Public Function ConvertToGrayscale(ByVal source As Bitmap) As Bitmap
        ' Builds a new bitmap of the same size, pixel by pixel, and leaves the source untouched.
        ' GetPixel/SetPixel make the cost grow directly with the pixel count.
        Dim bm As New Bitmap(source.Width, source.Height)
        Dim X As Integer = 0
        Dim Y As Integer = 0

        Dim pixelColor As Color
        Dim avg As Integer
        For Y = 0 To bm.Height - 1
            For X = 0 To bm.Width - 1
                pixelColor = source.GetPixel(X, Y)
                ' Weighted luminance with weights that sum to 1.0, so the result stays within
                ' 0..255. For R=200, G=100, B=50 the sum is 124.5, which the Integer conversion
                ' rounds to 124. Color.FromArgb with three components produces an opaque pixel, so
                ' the source alpha is dropped.
                avg = pixelColor.R * 0.3 + pixelColor.G * 0.59 + pixelColor.B * 0.11
                bm.SetPixel(X, Y, Color.FromArgb(avg, avg, avg))
            Next
        Next

        Return bm
    End Function

    'nacteni bitmapy pro nahled
    ''' <summary>
    ''' Nacte bitmapu tak,aby byla pouzitelna/prepisovatelna a Filename nebyl v pouziti (locking)
    ''' </summary>
    ''' <param name="Filename">cesta k souboru</param>
    ''' <returns>bitmapa </returns>
    ''' <remarks></remarks>
    Public Function GetBitmap(ByVal Filename As String) As Bitmap
        ' Reads the whole file into a byte array and builds the bitmap from a MemoryStream, so the
        ' file handle is closed before the bitmap exists. It returns Nothing when the file cannot
        ' be read or decoded.
        Dim newBitmap As Bitmap = Nothing
        Dim BitmapFile As IO.FileStream = Nothing
        Dim FileLength As Long = 0
        Dim FileData() As Byte = Nothing

        Dim mbr As IO.MemoryStream = Nothing

        Try
            BitmapFile = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)
            FileLength = BitmapFile.Length

            ' A VB array bound is an upper index, so FileLength as the bound gives FileLength + 1
            ' elements; the read fills the first FileLength of them.
            ReDim FileData(FileLength) 'musi se nastavit vzhledem k velikosti, jinak se posledni bajty neprectou

            BitmapFile.Read(FileData, 0, FileLength)
            BitmapFile.Close()
            mbr = New IO.MemoryStream(FileData)
            ' The MemoryStream is not closed here, because GDI+ expects the stream behind a Bitmap
            ' to stay open while the bitmap is in use.
            newBitmap = New Bitmap(mbr)
        Catch ex As Exception

        End Try


        Return newBitmap
    End Function

#Region "SaveAndLoadChanges"
    ''' <summary>
    ''' Lets the user choose a SOAP file and deserializes the ArrayList of change records from it,
    ''' with SOAPbinder resolving the stored type names. It returns an empty list on cancel, and if
    ''' deserialization fails the serialization message is shown and the list stays empty.
    ''' </summary>
    Public Function GetChangesFromFile() As ArrayList
        Dim sFormatter As IFormatter = New SoapFormatter
        Dim FileName As String = ""
        Dim s As IO.Stream
        Dim zmeny As New ArrayList
        Dim NoveZmeny As New ArrayList
        Dim sbind As Runtime.Serialization.SerializationBinder = New SOAPbinder
        Dim af As String = "" 'promenna pro ulozeni AF z verze PopisZmeny


        Dim NewTag As String = ""
        Dim af2 As String = ""

        Dim ofd As OpenFileDialog = New OpenFileDialog

        ' určil jsem složku pro otevření
        If IO.Directory.Exists(My.Settings.SOAPLastUsedDir) Then
            ofd.InitialDirectory = My.Settings.SOAPLastUsedDir
        End If

        'filtr
        ofd.Filter = MDXML.Get_MessagesByID(38, "")

        Try
            ' Cancelling the dialog returns the empty list created above.
            If Not ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                'nic
                Return zmeny
            Else
                'Otevření a deserializace
                FileName = ofd.FileName
                ' Opened with the default access for FileMode.Open (read and write), which needs
                ' write permission on the file even though it is only read.
                s = New IO.FileStream(FileName, IO.FileMode.Open)
                Try
                    sFormatter.Binder = sbind


                    'test, zda je načítaný seznam změn kompatibilní
                    'test pro vyradreny EXIFeditor.PopisZmen
                    zmeny = CType(sFormatter.Deserialize(s), ArrayList)


                    'samotny test pro vyradreny EXIFeditor.PopisZmen_v2
                    If zmeny.Count > 0 Then
                        ' Only the first element is type-tested. A list that starts with a
                        ' PopisZmen_v2 is assumed to hold only that type, and the For Each cast
                        ' would fail on any other element.
                        If TypeOf zmeny.Item(0) Is PopisZmen_v2 Then

                            MsgBox(MDXML.Get_MessagesByID(69, ""), MsgBoxStyle.Information)

                            'konverze a kopie do noveho seznamu zmenouperator
                            For Each oldRow As PopisZmen_v2 In zmeny
                                ' Each old record is converted on its own; a record that throws is
                                ' skipped and the rest continue.
                                Try
                                    'testovacia podmianka 
                                    af = oldRow.NovaHodnota

                                    ' An old NovaHodnota beginning with "<<" is a macro: the whole
                                    ' text is kept as af2 and its second ";" segment becomes af.
                                    ' For <<$SR;new;...>>, af becomes "new".
                                    If af.StartsWith("<<") Then
                                        af2 = af
                                        'odecteni AF
                                        af = af.Split(";")(1)
                                    Else
                                        af2 = Nothing

                                    End If

                                    ' Records whose tag MDXML cannot map to the new scheme return
                                    ' Nothing and are dropped, so the converted list can be
                                    ' shorter than the file.
                                    NewTag = MDXML.ConvertFromOldType(oldRow.Tag)

                                    If Not NewTag Is Nothing Then
                                        NoveZmeny.Add(New PopisZmen(oldRow.Tag, oldRow.Nazev, NewTag, oldRow.StaraHodnota, af, af2))
                                    End If

                                Catch ex As Exception

                                End Try

                            Next

                            ' The converted list replaces the loaded one, so callers always
                            ' receive PopisZmen records.
                            zmeny = NoveZmeny

                        End If
                    End If


                Catch exSerialization As SerializationException

                    ' A file that is not a compatible change list shows the serializer's message,
                    ' and zmeny stays the empty list created at the start.
                    MsgBox(exSerialization.Message)
                Finally
                    s.Close()
                End Try
            End If


        Catch ex As Exception
            basicWindow.StatusBar.Text = ex.Message
        End Try

        Return zmeny
    End Function

    ''' <summary>
    ''' Asks for a target file and SOAP-serializes the given list to it. It returns the chosen path,
    ''' or "" on cancel or error (errors are shown in a message box). FileMode.Create overwrites an
    ''' existing file.
    ''' </summary>
    Public Function SaveChangesToFile(ByVal SeznamZmen As ArrayList) As String
        Dim ret As String = ""
        Dim s As IO.Stream = Nothing
        Dim sFormatter As IFormatter = New SoapFormatter
        Dim FileName As String = ""

        Dim sfd As SaveFileDialog = New SaveFileDialog

        sfd.Filter = MDXML.Get_MessagesByID(38, "")
        Try
            If Not sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return ""
            Else
                FileName = sfd.FileName
                ' The Finally block closes the stream again; calling Close on an already closed
                ' FileStream has no further effect.
                s = New IO.FileStream(FileName, IO.FileMode.Create)
                sFormatter.Serialize(s, SeznamZmen)
                s.Close()
                ret = FileName
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If s IsNot Nothing Then s.Close()
        End Try

        Return ret

    End Function

#End Region

#Region "Language"
    ''' <summary>
    ''' Applies a culture given on the command line as "/lang=xx" (prefix compared
    ''' case-insensitively; when several appear, the last wins) to both the UI culture and the
    ''' formatting culture of the current thread. It returns True only when a culture was applied.
    ''' An unknown culture name throws inside the Try, and the function falls through to its default
    ''' of False.
    ''' </summary>
    Public Function SetLanguage() As Boolean
        'Detekce jazyka a nastaveni pro tridu resources
        'kontrola je parametr spusteni

        Dim lang As String = "en"
        Dim checkString_lang As String = "/lang="
        Dim startValue_lang As String = ""
        Dim NewCulture As System.Globalization.CultureInfo = Nothing

        Try
            '1) spusteni pres explorer by to sice mohlo obsahovat ruzne parametry typu -parent.hwnd=3069648, ale to nevadi
            For Each msgstart As String In My.Application.CommandLineArgs
                ' Other arguments, such as those the shell may add when starting the program, are
                ' ignored because only the prefix is tested.
                If msgstart.ToLower.StartsWith(checkString_lang) Then
                    'vyextrahovat z retezce 
                    startValue_lang = msgstart.Remove(0, checkString_lang.Length)
                End If
            Next

            If Not startValue_lang = "" Then
                lang = startValue_lang
                ' CreateSpecificCulture turns a neutral name into a specific one; for example "de"
                ' gives a German culture with a region.
                NewCulture = System.Globalization.CultureInfo.CreateSpecificCulture(lang)
                Threading.Thread.CurrentThread.CurrentUICulture = NewCulture
                Threading.Thread.CurrentThread.CurrentCulture = NewCulture
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

        End Try
    End Function

#End Region

#Region "Registry - Context"

    ''' <summary>
    ''' Adds or removes the Explorer context-menu entry for the "jpegfile" file type, following the
    ''' RegisterContextMenu setting.
    ''' </summary>
    Public Sub RegisterContextMenu()
        ' The command line quotes both the program path and the shell's %L placeholder, so paths
        ' containing spaces reach the program as one argument.
        Dim ContextName As String = String.Format("""{0}"" ""%L""", Application.ExecutablePath)

        If My.Settings.RegisterContextMenu Then


            FileShellExplorer.Register("jpegfile", My.Settings.ContextMenuName, My.Settings.ContextMenuLabel, ContextName)
        Else
            FileShellExplorer.Unregister("jpegfile", My.Settings.ContextMenuName)
        End If
    End Sub

#End Region

#Region "GEOTAGGER functions that is used for multiple pages"
    ''' <summary>
    ''' Returns the ID of the custom geotagger timezone, or -1 when the custom timezone is off or
    ''' the lookup throws.
    ''' </summary>
    Public Function GetTimezoneID() As Integer
        Dim ret As Integer = -1
        Try
            If My.Settings.geotagger_gpx_timezone_custom Then
                'prvne nacist data o timezone z profilu a zaradit je do parametru pro binding
                ret = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).ID
            End If
        Catch ex As Exception

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns the UTC offset in hours: from the stored custom timezone when that option is on,
    ''' otherwise from the Windows timezone for the given date. Fractional zones give values such as
    ''' 5.5. It returns 0 on failure.
    ''' </summary>
    Public Function GetTimezoneOffset(Optional ByVal GetOffsetForDate As Date = Nothing) As Decimal
        Dim ret As Decimal
        ret = 0
        Dim GetOffsetByTimespan As TimeSpan
        GetOffsetByTimespan = Nothing

        Try
            ' An omitted Date argument equals Nothing (DateTime.MinValue), so it is replaced with
            ' the current time; a real date is used so that daylight saving is taken into account.
            If GetOffsetForDate = Nothing Then GetOffsetForDate = Now
            If My.Settings.geotagger_gpx_timezone_custom Then
                'prvne nacist data o timezone z profilu a zaradit je do parametru pro binding

                ret = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).TimeOffset
            Else
                'pokud si uzivatel na strance 'Timezone' nevybral nejakou timezone, ale nastavil
                'volbu, ze se data berou z windows timezone (default value), pak si my vezmeme odtud data
                GetOffsetByTimespan = TimeZone.CurrentTimeZone.GetUtcOffset(GetOffsetForDate)

                ' TimeSpan.TotalHours is a Double and is stored into the Decimal result.
                ret = GetOffsetByTimespan.TotalHours
            End If
        Catch ex As Exception

        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Returns a display name: the custom zone's name, or a text built from the Windows offset for
    ''' the date. For example, a -5 h offset in daylight saving gives "default [GMT-5,DST]" and +1 h
    ''' gives "default [GMT+1]".
    ''' </summary>
    Public Function GetTimezoneString(Optional ByVal GetOffsetForDate As Date = Nothing) As String
        Dim ret As String = ""
        Dim GetOffsetByTimespan As TimeSpan
        GetOffsetByTimespan = Nothing
        Dim suffixDST As String = ""

        Try
            If My.Settings.geotagger_gpx_timezone_custom Then
                'prvne nacist data o timezone z profilu a zaradit je do parametru pro binding
                ret = MDXML.Get_Timezones_GetDataByID(My.Settings.geotagger_gpx_timezoneID)(0).Time_zone

            Else
                'pokud si uzivatel na strance 'Timezone' nevybral nejakou timezone, ale nastavil
                'volbu, ze se data berou z windows timezone (default value), pak si my vezmeme odtud data
                If GetOffsetForDate = Nothing Then GetOffsetForDate = Now
                GetOffsetByTimespan = TimeZone.CurrentTimeZone.GetUtcOffset(GetOffsetForDate)
                If TimeZone.CurrentTimeZone.IsDaylightSavingTime(GetOffsetForDate) Then suffixDST = ",DST"
                ' The sign is written separately and the magnitude passed through Math.Abs, so the
                ' minus sign is not printed twice.
                If GetOffsetByTimespan.TotalHours < 0 Then
                    ret = String.Format("default [GMT-{0}{1}]", Math.Abs(GetOffsetByTimespan.TotalHours), suffixDST)
                Else
                    ret = String.Format("default [GMT+{0}{1}]", GetOffsetByTimespan.TotalHours, suffixDST)
                End If

            End If
        Catch ex As Exception

        End Try
        Return ret
    End Function
#End Region

#Region "LogComplete"

    ''' <summary>
    ''' Joins every log entry whose result is not "OK" (case-insensitive) as "operation:result"
    ''' pairs separated by "; ". For example, two failures give "a:err1; b:err2". It returns "" when
    ''' all entries are OK or the list is empty.
    ''' </summary>
    Public Function LogComplete(ByVal logList As ArrayList) As String
        Dim logText As String = ""
        Dim logShort As New ArrayList()

        Try
            For Each y In logList
                Dim logRow As Metadata.Log
                logRow = CType(y, Metadata.Log)
                If Not logRow.vysledek.ToUpper = "OK" Then
                    logShort.Add(String.Format("{0}:{1}", logRow.operace, logRow.vysledek))
                End If
            Next

            If logShort.Count > 0 Then
                logText = Join(logShort.ToArray, "; ")
            End If
        Catch ex As Exception
            ' A non-Log item or a Nothing result text ends the scan, and the exception message is
            ' returned in place of the summary.
            logText = ex.Message
        End Try

        Return logText
    End Function

#End Region

#Region "CheckVersion"

    'tato metoda kontroluje jen to, jestli soubor obsahuje novější nebo starší číslo verze programu. Neřeší jeho kontext
    Public Function CheckVersion() As String
        ' Downloads the version text from the URL template in the settings, filled with
        ' "MetaEditor". If the first download fails, it asks for proxy credentials once and
        ' retries. It returns the downloaded text, or "" after showing message 42 together with
        ' the last error.
        Dim wc As New Net.WebClient
        Dim newCredentials As Net.CredentialCache = Nothing
        Dim myCredentials As Net.NetworkCredential = Nothing
        Dim username As String = ""
        Dim password As String = ""
        Dim domain As String = ""
        Dim VersionText As String = ""
        Dim strURL As String = ""
        Dim errorString As String = ""


        strURL = String.Format(My.Settings.NewVersionURL, "MetaEditor")

        Try
            VersionText = wc.DownloadString(strURL)
        Catch ex As Exception
            errorString = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try


        ' Lets the window repaint after the error message box before the proxy dialog opens.
        System.Windows.Forms.Application.DoEvents()

        'kdyz vrati Nothing - nejspis chyba pri ziskavani dat (spatne nastaveni proxy)
        'Chyba pri ověřování:
        If Not errorString = "" Then
            'je možné, že nejsou nastavena přihlašovací údaje, ale kdyz je to, tak chyba muze byt v tom, ze se klient nemůže přihlásit do proxy serveru
            'prepokládá se, že se juž zeptala na proxy server, ale odpověď nebyla platná -> neplatné přihlašovací údaje do proxy serveru
            'vyreknu k tomu formulář, kde se pokusím zjistit původní přihlašovací údaje
            With New ProxyLogin()
                If .ShowDialog = DialogResult.OK Then
                    If .UsernameTextBox.Text.Contains("\") Then
                        domain = .UsernameTextBox.Text.Split("\")(0)
                        username = .UsernameTextBox.Text.Split("\")(1)
                    Else
                        username = .UsernameTextBox.Text
                    End If

                    password = .PasswordTextBox.Text
                    newCredentials = New Net.CredentialCache()
                    myCredentials = New Net.NetworkCredential(username, password, domain)
                    newCredentials.Add(New Uri(strURL), "basic", myCredentials)

                    ' The credentials are placed on the WebClient's proxy, not on the target
                    ' request, because this path assumes the proxy rejected the first attempt.
                    wc.Proxy.Credentials = myCredentials

                    'zkusime to znovu
                    Try
                        VersionText = wc.DownloadString(strURL)
                    Catch ex As Exception
                        errorString = ex.Message
                    End Try



                End If
            End With
        End If

        'kdyz obsah stranky prazdny
        If VersionText = "" Then
            ' Also shown when the download succeeded but returned empty text; the error in
            ' parentheses is then empty.
            MsgBox(MDXML.Get_MessagesByID(42, "") & vbNewLine & "(" & errorString & ")", MsgBoxStyle.Information)
        End If

        Return VersionText

    End Function

    ''' <summary>
    ''' Parses up to four dot-separated integers and compares them with the running program's
    ''' version. Missing parts stay 0, so "2.1" is read as 2.1.0.0. More than four parts, or
    ''' non-numeric text, returns False.
    ''' </summary>
    Public Function OnlineVerzeJeNovejsi(ByVal OnlineVerze As String) As Boolean
        Dim JeNovejsi As Boolean = False
        Dim pom As String
        Dim vPole(3) As Integer
        Dim i As Integer = 0
        Dim verze As Version = Nothing
        Try

            For Each pom In OnlineVerze.Split(".")
                vPole(i) = CInt(pom)
                i = i + 1
            Next

            verze = New Version(vPole(0), vPole(1), vPole(2), vPole(3))

            JeNovejsi = (verze.CompareTo(My.Application.Info.Version) > 0)

        Catch ex As Exception

        End Try
        Return JeNovejsi
    End Function

#End Region

    'podivame se, jestli je v seznamu fotek pro zapsani artist nejaký soubor TIFF
    'kdyz ano - zablokuju hodnoty editLatitude a editLongitude, pac v TIFF se ty hodnoty nemohou zapsat
    Public Function isThereTIFF(ByVal SeznamSouboruProZapis As ArrayList) As Boolean
        ' Returns True when any path has a .tif or .tiff extension (case-insensitive), and False
        ' for an empty list.
        Dim ret As Boolean = False
        Dim ex As String = ""

        Try
            For Each fn As String In SeznamSouboruProZapis
                ex = IO.Path.GetExtension(fn).ToLower

                If (ex = ".tif") Or (ex = ".tiff") Then
                    ret = True
                End If
            Next
        Catch exc As Exception

        End Try

        Return ret

    End Function


#Region "pomocne funkce"

    ''' <summary>
    ''' Convenience overload that binds the metadata row carried by the item data.
    ''' </summary>
    Public Function BindSelectedTag(ByVal iData As ItemData) As Metadata.MD_row
        Return BindSelectedTag(iData.metadataRow_data)

    End Function

    ''' <summary>
    ''' Copies the descriptive fields of a metadata definition into an MD_row.
    ''' </summary>
    Public Function BindSelectedTag(ByVal z As MDXMLclass.metadataRow) As Metadata.MD_row
        Dim ret As Metadata.MD_row = Nothing
        Try
            ret.ID = z.ID
            ret.Description = z.TagDescription
            ret.IFD = z.TagIFD
            ret.Tag = z.Tag
            ret.TagClass = z.TagClass
            ret.Type = z.TagType
            ret.TypeFormat = z.TagTypeFormat
            ret.Name = z.TagName
            ' Both value fields are cleared, so the row describes the tag only; GetPZ and the edit
            ' controls fill the values later.
            ret.Value = Nothing
            ret.ValueNew = Nothing
            ret.EditControl = z.EditControl

            ret.GroupName = z.groupname

        Catch ex As Exception

        End Try

        Return ret
    End Function

    'nacteni popisu zmen z kontrolnich prvku
    Public Function GetPZ(ByVal ControlArray As ArrayList) As ArrayList
        ' Turns each edit control into a change record. The control's Tag holds its MD_row, and
        ' ValueNew is set only when the control holds a value. Controls of other types, rows
        ' without a Tag, and controls that throw add nothing.
        Dim editDate As edit_date = Nothing
        Dim editGPS As edit_GPS = Nothing
        Dim editTB As edit_tb = Nothing
        Dim EditByte As edit_byte = Nothing
        Dim row As New Metadata.MD_row
        Dim PZ As PopisZmen = Nothing
        Dim seznamPZ As New ArrayList
        For Each x As Control In ControlArray
            Try
                ' The dispatch uses the runtime type name, so a control class that is renamed or
                ' subclassed falls through without producing a record.
                Select Case x.GetType.Name
                    Case "edit_date"
                        editDate = x
                        row = editDate.Tag
                        If editDate.Value <> Nothing Then
                            row.ValueNew = editDate.Value
                        End If

                    Case "edit_GPS"
                        editGPS = x
                        row = editGPS.Tag
                        ' GPS text is converted through Metadata.GetGPSObject before it is stored,
                        ' while date, text and byte values are stored as they are.
                        If Not editGPS.Value = Nothing Then
                            row.ValueNew = Metadata.GetGPSObject(editGPS.Value)
                        End If

                    Case "edit_tb"
                        editTB = x
                        row = editTB.Tag

                        If Not editTB.Value = Nothing Then
                            row.ValueNew = editTB.Value
                        End If

                    Case "edit_byte"
                        EditByte = x
                        row = EditByte.Tag
                        If EditByte.Value IsNot Nothing Then
                            row.ValueNew = EditByte.Value
                        End If

                End Select
                'zjisteni hodnot z jednotlivych kontrolnich prvku. Jejich typ se musi vždy nastavit ve třídě metadataRow.ListRows
                If row.Tag IsNot Nothing Then
                    ' The description is built as "TagClass.Name". The row's AdvancedFeatures is
                    ' passed on, so ProcessAFValue can later expand it.
                    PZ = New PopisZmen(row.Tag, row.TagClass & "." & row.Name, row.Type, row.Value, row.ValueNew, row.AdvancedFeatures)
                    seznamPZ.Add(PZ)
                End If

                ' Resetting the row keeps a following control of an unhandled type from reusing
                ' this row and adding a duplicate record.
                row = Nothing
            Catch ex As Exception

            End Try

        Next

        Return seznamPZ
    End Function

#End Region

    ''' <summary>
    ''' Geographic position with latitude, longitude and altitude, each a Decimal.
    ''' </summary>
    Public Structure Coordinate
        Public Latitude As Decimal
        Public Longitude As Decimal
        Public Altitude As Decimal
    End Structure

    ''' <summary>
    ''' Six Decimal components of a time shift, plus a direction flag.
    ''' </summary>
    Public Structure PosunCasu_Structure
        Public Year As Decimal
        Public Month As Decimal
        Public Day As Decimal
        Public Hour As Decimal
        Public Minute As Decimal
        Public Second As Decimal
        Public MoveForward As Boolean
    End Structure

    ''' <summary>
    ''' Members are numbered explicitly, so each keeps its integer value even if the order of the
    ''' declarations changes.
    ''' </summary>
    Public Enum SaveFileMode As Integer
        SameAsOriginal = 0
        SetCurrentDateTime = 1
        SameAsTag = 2
    End Enum

    ''' <summary>
    ''' Integer-backed choice between overwriting the files and saving them to a folder.
    ''' </summary>
    Public Enum SaveOutputMode As Integer
        Overwrite = 0
        SaveToFolder = 1
    End Enum
End Module
