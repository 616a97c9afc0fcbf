Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

''' <summary>
''' Obsluha Google Earth
''' </summary>
Public Class GoogleEarth

    ''' <summary>
    ''' The en-US culture makes the decimal separator '.' in KML coordinates regardless of machine
    ''' settings. GetGPSinfoFromFile also switches the thread to it while parsing.
    ''' </summary>
    Dim ci As New CultureInfo("en-US")

    ''' <summary>
    ''' Creates a kml file
    ''' </summary>
    ''' <param name="GPS">GPS class</param>
    ''' <param name="Comment">Comment - only included in Placemark name</param>
    ''' <returns>produced KML file name</returns>
    Public Function GetKMLFile(ByVal GPS As EXIFeditor.Metadata.GPS, ByVal Comment As String, Optional ByRef MD As Hashtable = Nothing) As String
        ' Fills the kml_templ resource and writes it to a temporary .kml file, returning that path
        ' or Nothing on failure. Without MD, the camera and exposure placeholders become empty.
        Dim neg As String = ""
        Dim negLon As String = ""
        Dim coords As String
        Dim vysledek As String
        Dim photoinfo As String = ""
        Dim modelINFO As String = ""

        vysledek = GetTempFilename(".kml")
        Dim sw As New IO.StreamWriter(vysledek, False, System.Text.Encoding.UTF8)

        Dim s As String = ""
        Try

            If MD IsNot Nothing Then
                modelINFO = "Camera: " + EXIFeditor.Metadata.GetEXIFMake(MD).Trim + " " + EXIFeditor.Metadata.GetEXIFModel(MD).Trim
                photoinfo = "Exposure: " + EXIFeditor.Metadata.GetEXIFExposureTime(MD) + "s, F" + EXIFeditor.Metadata.GetEXIFShutter(MD)
            End If

            ' KML uses signed decimal degrees, so references S and W become a leading minus sign.
            If GPS.GPSLatitudeRef = "S" Then neg = "-"
            If GPS.GPSLongitudeRef = "W" Then negLon = "-"

            ' KML puts longitude first. For example, 50.08 N and 14.42 E give "14.42,50.08", while
            ' S and W give "-14.42,-50.08".
            coords = String.Format("{0}{1},{2}{3}", negLon, GPS.GPSLongitude.ToString(ci), neg, GPS.GPSLatitude.ToString(ci))
            s = My.Resources.kml_templ
            s = s.Replace("$NAME$", Comment)
            s = s.Replace("$COORD$", coords)
            s = s.Replace("$FILENAME$", GetCurrentFileName)
            s = s.Replace("$PHOTOINFO$", photoinfo)
            s = s.Replace("$MODELFULL$", modelINFO)

            sw.Write(s)
            sw.Close()

        Catch ex As Exception
            Return Nothing
        Finally
            sw.Close()
        End Try

        Return vysledek
    End Function

    ''' <summary>
    ''' Makes KMZ file
    ''' </summary>
    ''' <param name="GPS">GPS class</param>
    ''' <param name="Comment">Comment</param>
    Public Function GetKMZFile(ByVal GPS As EXIFeditor.Metadata.GPS, ByVal Comment As String, Optional ByRef MD As Hashtable = Nothing) As String
        ' Zips the KML from GetKMLFile as a single entry into a temporary .kmz at maximum
        ' compression (level 9). If GetKMLFile returns Nothing, OpenRead throws and the method
        ' returns Nothing.
        Dim vysledek As String = Nothing
        Dim zer As ZipEntry = Nothing
        Dim str As IO.FileStream = Nothing
        Dim zos As ZipOutputStream = Nothing
        Dim KMLfile As String = ""

        Try
            vysledek = GetTempFilename(".kmz")
            KMLfile = GetKMLFile(GPS, Comment, MD)
            zos = New ZipOutputStream(File.Create(vysledek))

            zos.SetLevel(9)

            str = File.OpenRead(KMLfile)
            ' The whole KML file is read into a buffer of exactly its length before the entry is
            ' written.
            Dim buf(CInt(str.Length - 1)) As Byte
            str.Read(buf, 0, buf.Length)

            ' The entry takes the KML file's own name, so the archive holds one file with that
            ' name.
            zer = New ZipEntry(Path.GetFileName(KMLfile))
            zer.DateTime = DateTime.Now
            zer.Size = str.Length

            str.Close()

            zos.PutNextEntry(zer)
            zos.Write(buf, 0, buf.Length)
            zos.Finish()

            zos.Close()
        Catch ex As Exception
            Return Nothing
        Finally
            If str IsNot Nothing Then str.Close()
            If zos IsNot Nothing Then zos.Close()
        End Try

        Return vysledek

    End Function

    ''' <summary>
    ''' Returns KML file within KMZ
    ''' </summary>
    Public Function GetKMLfileFromKMZ(ByVal KMZfile As String) As String
        ' Returns the temp-folder path of the first .kml entry after extracting it, or "" when the
        ' archive has no such entry or an error occurs.
        Dim vysledek As String = ""
        Dim kmzFileName As String
        Dim fz As FastZip = Nothing
        Dim zf As ZipEntry = Nothing
        Dim zip As ZipFile = Nothing
        Dim i As Integer
        kmzFileName = ""
        Try
            zip = New ZipFile(KMZfile)
            ' Scans entries in order and stops at the first one with a .kml extension, compared
            ' case-insensitively.
            For i = 0 To zip.Count - 1
                zf = zip.EntryByIndex(i)
                kmzFileName = zf.Name
                If Path.GetExtension(kmzFileName).ToLower = ".kml" Then Exit For
            Next
            ' This check rejects archives where even the last entry is not .kml, including empty
            ' archives, where the name stays "".
            If Path.GetExtension(kmzFileName).ToLower <> ".kml" Then Return ""
            Dim tempDir As String = Path.GetFullPath(Path.GetTempPath)
            Dim target As String = Path.GetFullPath(Path.Combine(tempDir, kmzFileName))
            ' The resolved target must lie under the temp folder and differ from it. A name such
            ' as "..\x.kml" that resolves outside makes the method return "" before anything is
            ' extracted.
            If Not target.StartsWith(tempDir, StringComparison.OrdinalIgnoreCase) OrElse target.Length = tempDir.Length Then Return ""
            fz = New FastZip
            ' The entry name is passed as the file filter, so extraction is limited to entries
            ' matching it.
            fz.ExtractZip(KMZfile, Path.GetTempPath, kmzFileName)
            ' GetTempPath ends with a separator, so plain concatenation gives the path of the
            ' extracted file.
            vysledek = Path.GetTempPath + kmzFileName

        Catch ex As Exception

        Finally
            If zip IsNot Nothing Then zip.Close()
        End Try
        Return vysledek

    End Function

    ''' <summary>
    ''' Returns GPS Class from current KMZ file
    ''' </summary>
    Public Function GetGPSinfoFromFile(ByVal Filename As String) As EXIFeditor.Metadata.GPS
        ' Accepts a .kml file directly or a .kmz file through extraction. Other extensions, or a
        ' missing coordinates element, reach the err label and return Nothing.
        Dim NewGPS As New EXIFeditor.Metadata.GPS
        Dim KMLfile As String = ""
        Dim arr() As String
        Dim backup As Globalization.CultureInfo = Nothing
        Dim xmlReader As Xml.XmlReader = Nothing
        Dim xmlSettings As Xml.XmlReaderSettings = Nothing
        Dim obsahuje As Boolean = False
        Dim xmlNodes As Xml.XmlNodeList = Nothing

        Try
            Select Case IO.Path.GetExtension(Filename).ToLower
                Case ".kml" : KMLfile = Filename
                Case ".kmz" : KMLfile = GetKMLfileFromKMZ(Filename)
            End Select
            If KMLfile = "" Then GoTo err

            'Load KML file with XmlReader
            xmlSettings = New Xml.XmlReaderSettings()
            With xmlSettings
                .IgnoreComments = True
                .IgnoreWhitespace = True
            End With

            xmlReader = Xml.XmlReader.Create(KMLfile, xmlSettings)
            ' Only the first coordinates element in the document is used, so with several
            ' placemarks the first point wins.
            obsahuje = xmlReader.ReadToDescendant("coordinates")
            If obsahuje = False Then GoTo err

            ' Splits "lon,lat[,alt]"; for example, "14.42,50.08,300" gives three parts.
            arr = xmlReader.ReadElementContentAsString.Split(",")

            'Try Load the GPS info from KML file

            backup = Threading.Thread.CurrentThread.CurrentCulture
            ' CDbl parses with the current culture, which is switched to en-US so that '.' is read
            ' as the decimal separator even where the system separator is ','.
            Threading.Thread.CurrentThread.CurrentCulture = ci

            ' The sign moves into the reference: -14.42 becomes 14.42 with "W", and 0 counts as
            ' "E".
            NewGPS.GPSLongitude = Math.Abs(CDbl(arr(0)))
            If CDbl(arr(0)) < 0 Then NewGPS.GPSLongitudeRef = "W" Else NewGPS.GPSLongitudeRef = "E"

            NewGPS.GPSLatitude = Math.Abs(CDbl(arr(1)))

            If CDbl(arr(1)) < 0 Then NewGPS.GPSLatitudeRef = "S" Else NewGPS.GPSLatitudeRef = "N"

            ' Altitude is set only when there are exactly three parts. A negative value sets
            ' reference 1, the EXIF value for below sea level.
            If arr.Length = 3 Then
                NewGPS.GPSAltitude = Math.Abs(CDbl(arr(2)))
                If CDbl(arr(2)) < 0 Then NewGPS.GPSAltitudeRef = 1 Else NewGPS.GPSAltitudeRef = 0
            End If

            Threading.Thread.CurrentThread.CurrentCulture = backup

        Catch ex As Exception
            Return Nothing
        Finally
            ' Restores the culture even after an exception. backup is assigned only once
            ' coordinates are found, so earlier exits leave the culture unchanged.
            If backup IsNot Nothing Then Threading.Thread.CurrentThread.CurrentCulture = backup
            If xmlReader IsNot Nothing Then xmlReader.Close()
        End Try

        Return NewGPS
' Reached by GoTo when there is no KML file or no coordinates element. The Finally block still
' runs when the GoTo leaves the Try block, so the reader is closed.
err:
        Return Nothing
    End Function

End Class
