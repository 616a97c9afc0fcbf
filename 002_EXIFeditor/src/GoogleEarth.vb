Imports System.Math
Imports System.IO
Imports EXIFeditor.Metadata


''' <summary>
''' Writes a GPS position into KML or KMZ files and reads one back; all numbers are formatted and
''' parsed with the en-US culture, so the decimal separator is a dot whatever the user's locale.
''' </summary>
Public Class GoogleEarth

    Private ci As New Globalization.CultureInfo("en-US")

    ''' <summary>
    ''' Fills the kml_templ resource and writes it to a temp .kml, returning its path or "" on
    ''' failure; the writer is opened before the Try, so an error while creating the file goes to
    ''' the caller instead.
    ''' </summary>
    Function GetKMLFile(ByVal GPS As GPS, ByVal Comment As String, Optional ByRef MD As Hashtable = Nothing) As String
        Dim latitude As String = ""
        Dim longitude As String = ""

        Dim ret As String = GetTempFilename(".kml")

        Dim writer As New StreamWriter(ret, False, System.Text.Encoding.UTF8)
        Dim coordinates As String = ""

        Dim exposure As String = ""
        Dim model As String = ""
        Try

            'informace o mistu snimku (kamera, clona, ....)
            If MD IsNot Nothing Then
                model = "Camera: " & GetEXIFMake(MD).Trim & " " & GetEXIFModel(MD).Trim
                exposure = "Exposure: " & GetEXIFExposureTime(MD) & "s, F" & GetEXIFShutter(MD)
            End If

            ' KML wants signed decimal degrees, so a south or west reference becomes a leading
            ' minus sign on the unsigned value.
            If GPS.GPSLatitudeRef = "S" Then latitude = "-"
            If GPS.GPSLongitudeRef = "W" Then longitude = "-"

            ' KML orders coordinates as longitude,latitude: latitude 50.5 N with longitude 14.25 W
            ' gives "-14.25,50.5".
            coordinates = String.Concat(longitude, GPS.GPSLongitude.ToString(ci), ",", latitude, GPS.GPSLatitude.ToString(ci))

            Dim helper As String = My.Resources.kml_templ
            helper = helper.Replace("$NAME$", Comment)
            helper = helper.Replace("$COORD$", coordinates)
            helper = helper.Replace("$FILENAME$", GetCurrentFileName)
            helper = helper.Replace("$PHOTOINFO$", exposure)
            helper = helper.Replace("$MODELFULL$", model)

            'vypis
            writer.Write(helper)
            ' The Finally block closes the writer again on both paths; a second Close on a
            ' StreamWriter has no effect.
            writer.Close()

        Catch ex As Exception
            ret = ""
        Finally
            writer.Close()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Wraps the KML from GetKMLFile into a zip-based KMZ with a single entry named after the temp
    ''' KML file; if GetKMLFile returns "", opening it throws and "" is returned.
    ''' </summary>
    Function GetKMZFile(ByVal GPS As GPS, ByVal Comment As String, Optional ByRef MD As Hashtable = Nothing) As String
        Dim ret As String = Nothing
        Dim KML_pozicovnik As String = ""
        Dim KMZ_pozicovnik As ICSharpCode.SharpZipLib.Zip.ZipEntry = Nothing
        Dim KML_soubor As FileStream = Nothing
        Dim noveKmz As ICSharpCode.SharpZipLib.Zip.ZipOutputStream = Nothing

        Try
            'ziskani jmena souboru:
            ret = GetTempFilename(".kmz")

            'Vytvoreni KML souboru ze souradnic GPS
            KML_pozicovnik = GetKMLFile(GPS, Comment, MD)

            'Vytvoreni souboru .KMZ z KML souboru
            noveKmz = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(ret))
            ' Level 9 is SharpZipLib's strongest compression.
            noveKmz.SetLevel(9)
            KML_soubor = File.OpenRead(KML_pozicovnik)
            ' A bound of Length - 1 gives exactly Length bytes, and the whole file is read into
            ' memory in one call.
            Dim buffer(KML_soubor.Length - 1) As Byte
            KML_soubor.Read(buffer, 0, buffer.Length)
            KMZ_pozicovnik = New ICSharpCode.SharpZipLib.Zip.ZipEntry(Path.GetFileName(KML_pozicovnik))
            KMZ_pozicovnik.DateTime = DateTime.Now
            KMZ_pozicovnik.Size = KML_soubor.Length
            KML_soubor.Close()
            noveKmz.PutNextEntry(KMZ_pozicovnik)
            noveKmz.Write(buffer, 0, buffer.Length)
            ' Finish writes the zip's central directory, which Close alone must not be relied on
            ' to produce before the stream is closed.
            noveKmz.Finish()
            noveKmz.Close()

        Catch ex As Exception
            ret = ""
        Finally
            If KML_soubor IsNot Nothing Then KML_soubor.Close()
            If noveKmz IsNot Nothing Then noveKmz.Close()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Extracts the first .kml entry of a KMZ into the temp directory and returns its path, or ""
    ''' when there is none or extraction fails.
    ''' </summary>
    Function GetKMLfileFromKMZ(ByVal KMZfile As String) As String
        'funkce vytahne KML soubor z KMZ
        Dim ret As String = ""
        Dim extrakt As ICSharpCode.SharpZipLib.Zip.FastZip = Nothing
        Dim ziphelp As ICSharpCode.SharpZipLib.Zip.ZipFile = Nothing
        Dim KmlNaKmz As ICSharpCode.SharpZipLib.Zip.ZipEntry = Nothing

        Dim kml_filename As String = ""
        Try
            'nalezeni nazvu KML souoru
            ziphelp = New ICSharpCode.SharpZipLib.Zip.ZipFile(KMZfile)
            For i As Integer = 0 To (ziphelp.Count - 1)
                KmlNaKmz = ziphelp.EntryByIndex(i)
                kml_filename = KmlNaKmz.Name
                If Path.GetExtension(kml_filename).ToLower = ".kml" Then
                    Exit For
                End If
            Next
            ' If no entry matched, kml_filename holds the last entry's name (or "" for an empty
            ' archive), so this second check returns "".
            If Path.GetExtension(kml_filename).ToLower <> ".kml" Then Return ret

            'extrakce na tempdir
            Dim tempDir As String = Path.GetFullPath(Path.GetTempPath)
            Dim kml_target As String = Path.GetFullPath(Path.Combine(tempDir, kml_filename))
            ' An entry name that resolves outside the temp directory, e.g. ../x.kml, is refused
            ' instead of written.
            If Not kml_target.StartsWith(tempDir, StringComparison.OrdinalIgnoreCase) Then
                ziphelp.Close()
                Return ret
            End If

            ' Entry names can carry folders, e.g. files/doc.kml, so the subfolder is created
            ' first.
            Directory.CreateDirectory(Path.GetDirectoryName(kml_target))
            Using zdroj As Stream = ziphelp.GetInputStream(KmlNaKmz), cil As Stream = File.Create(kml_target)
                CopyStream(zdroj, cil)
            End Using
            ziphelp.Close()

            'prirazeni nazvu extrahovaneho souboru
            ret = kml_target

        Catch ex As Exception

        Finally
            If ziphelp IsNot Nothing Then ziphelp.Close()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Reads the first coordinates element of a .kml or .kmz file as longitude,latitude[,altitude]:
    ''' "-71.06,42.36,10" gives 71.06 W, 42.36 N and altitude 10 with reference 0; other extensions
    ''' or any error give a default GPS value.
    ''' </summary>
    Function GetGPSinfoFromFile(ByVal Filename As String) As GPS
        Dim ret As GPS = Nothing
        Dim jemnepozicovnik() As String

        Dim temp_filename As String = ""

        Dim XMLdata As System.Xml.XmlNodeList = Nothing
        Dim xmlRead As System.Xml.XmlReader = Nothing
        Dim xmlSettings As System.Xml.XmlReaderSettings = Nothing

        Dim kmlSearch As Boolean = False

        Dim thr_curr As Globalization.CultureInfo = Nothing

        Try
            Select Case Path.GetExtension(Filename).ToLower
                Case ".kml"
                    temp_filename = Filename
                Case ".kmz"
                    temp_filename = GetKMLfileFromKMZ(Filename)
            End Select

            If temp_filename = "" Then Exit Function

            xmlSettings = New Xml.XmlReaderSettings
            With xmlSettings
                .IgnoreComments = True
                .IgnoreWhitespace = True
            End With

            xmlRead = Xml.XmlReader.Create(temp_filename, xmlSettings)

            kmlSearch = xmlRead.ReadToDescendant("coordinates")
            If Not kmlSearch Then Exit Function

            jemnepozicovnik = xmlRead.ReadElementContentAsString.Split(",")

            'Jazyk pro vypocet cisel
            thr_curr = System.Threading.Thread.CurrentThread.CurrentCulture
            ' CDbl parses with the thread culture, so it is switched to en-US to read dot decimals
            ' and restored afterwards.
            System.Threading.Thread.CurrentThread.CurrentCulture = ci

            ret.GPSLongitude = Math.Abs(CDbl(jemnepozicovnik(0)))
            If CDbl(jemnepozicovnik(0)) < 0 Then
                ret.GPSLongitudeRef = "W"
            Else
                ret.GPSLongitudeRef = "E"
            End If

            ret.GPSLatitude = Math.Abs(CDbl(jemnepozicovnik(1)))
            If CDbl(jemnepozicovnik(1)) < 0 Then
                ret.GPSLatitudeRef = "S"
            Else
                ret.GPSLatitudeRef = "N"
            End If

            ' Altitude is read only when the split gives exactly three parts; a negative value is
            ' stored unsigned with reference 1.
            If jemnepozicovnik.Length = 3 Then
                'altitude
                ret.GPSAltitude = Math.Abs(CDbl(jemnepozicovnik(2)))
                If CDbl(jemnepozicovnik(2)) < 0 Then
                    ret.GPSAltitudeRef = 1
                Else
                    ret.GPSAltitudeRef = 0
                End If
            End If

            'Reset jazyka
            System.Threading.Thread.CurrentThread.CurrentCulture = thr_curr

        Catch ex As Exception
            ret = Nothing
        Finally
            If xmlRead IsNot Nothing Then xmlRead.Close()
            ' Restores the culture also when parsing throws after the switch.
            If thr_curr IsNot Nothing Then System.Threading.Thread.CurrentThread.CurrentCulture = thr_curr
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Copies in chunks of up to 1000 bytes until Read returns 0, writing only the bytes actually
    ''' read in each pass.
    ''' </summary>
    Private Sub CopyStream(ByVal source As Stream, ByVal target As Stream)       'pomocna funkce pro copy souboru
        ' !!! Should be KB alligned size (=size of the disk cluster), 
        ' i.e. cluster size on a data disk drive is usually 4KB ... 
        Dim tempData(1000) As Byte
        Dim dataRead As Integer = 0
        dataRead = source.Read(tempData, 0, 1000)
        While dataRead > 0
            target.Write(tempData, 0, dataRead)
            dataRead = source.Read(tempData, 0, 1000)
        End While
    End Sub
End Class
