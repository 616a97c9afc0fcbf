Imports EXIFeditor.Metadata

''' <summary>
''' Turns one file's metadata rows into an HTML report, a semicolon-separated text list or an XML
''' export, and every output walks my_MD in key order.
''' </summary>
Public Class FillInfoHTML

    ''' <summary>
    ''' Keyed by MD_row.Name, so every report and export lists the tags in the SortedList's name
    ''' order, whatever order the source Hashtable had.
    ''' </summary>
    Private my_MD As New SortedList
    Private my_filename As String = ""

    ''' <summary>
    ''' Only the Hashtable's values are used and its keys are ignored; two rows with the same Name
    ''' make SortedList.Add throw, so the constructor fails rather than dropping one of them.
    ''' </summary>
    Sub New(ByVal SeznamTagu As Hashtable, ByVal Filename As String)
        For Each i As MD_row In SeznamTagu.Values
            my_MD.Add(i.Name, i)
        Next
        my_filename = Filename
    End Sub

    ''' <summary>
    ''' Fills the placeholders of the fullview resource template, writes the result to a temporary
    ''' .html file and returns that path; any exception, including one while writing, returns "",
    ''' which Export2File treats as failure.
    ''' </summary>
    Public Function CreateReport() As String
        Dim report As String = ""
        Dim ret As String = ""
        Try

            report = My.Resources.fullview
            ' Backslashes become forward slashes so the path can be used inside the HTML, e.g. a
            ' work directory C:\App gives C:/App/doc.
            report = report.Replace("%DOCPATH%", GetWorkdir().Replace("\", "/") & "/doc")

            ' ReplaceFileInfo swallows its own errors, so if the image cannot be read its
            ' placeholders stay in the report and the rest still gets filled.
            report = ReplaceFileInfo(report)

            ' Each of the six sections gets its table and row count; a section with no matching
            ' rows gets an empty string and 0.
            Dim ifd As Vysledky = GetMetadataTable(Metadata_Class.IFD0)
            report = report.Replace("%IFDTABLE%", ifd.HTML)
            report = report.Replace("%ifditems%", ifd.Pocet)

            Dim exif As Vysledky = GetMetadataTable(Metadata_Class.EXIF)
            report = report.Replace("%EXIFTABLE%", exif.HTML)
            report = report.Replace("%exifitems%", exif.Pocet)

            Dim iptc As Vysledky = GetMetadataTable(Metadata_Class.IPTC)
            report = report.Replace("%IPTCTABLE%", iptc.HTML)
            report = report.Replace("%iptcitems%", iptc.Pocet)

            Dim gps As Vysledky = GetMetadataTable(Metadata_Class.GPSinfo)
            report = report.Replace("%GPSTABLE%", gps.HTML)
            report = report.Replace("%gpsitems%", gps.Pocet)

            Dim xmp As Vysledky = GetMetadataTable(Metadata_Class.XMP)
            report = report.Replace("%XMPTABLE%", xmp.HTML)
            report = report.Replace("%xmpitems%", xmp.Pocet)

            Dim txt As Vysledky = GetMetadataTable(Metadata_Class.tEXt)
            report = report.Replace("%TEXTTABLE%", txt.HTML)
            report = report.Replace("%textitems%", txt.Pocet)

            report = report.Replace("%FILENAME%", my_filename)
            report = report.Replace("%TIME%", Now.ToLongDateString & " " & Now.ToShortTimeString)
            report = report.Replace("%APPINFO%", String.Format("{0} ver. {2}, {1}", My.Application.Info.ProductName, My.Application.Info.Copyright, My.Application.Info.Version.ToString))

            ' The report exists only as this temp file; callers receive its path, not the HTML
            ' text.
            ret = GetTempFilename(".html")
            My.Computer.FileSystem.WriteAllText(ret, report, False)
        Catch ex As Exception
            ret = ""

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Replaces file size, dates and picture size; on an error the placeholders not yet reached
    ''' stay untouched, e.g. a non-image file still gets %FILESIZE% but keeps %PICTURESIZE%.
    ''' </summary>
    Private Function ReplaceFileInfo(ByVal htm As String) As String
        Dim ret As String = htm
        Dim finfo As System.IO.FileInfo = Nothing
        Dim delka As Long = 0

        Dim img_header As Image = Nothing
        Try
            'file
            finfo = New System.IO.FileInfo(my_filename)
            delka = finfo.Length
            ' Size is shown in KB to one decimal: 1536 bytes gives 1.5, and 2000 bytes gives
            ' 1.953, which rounds to 2.
            ret = ret.Replace("%FILESIZE%", Math.Round(delka / 1024, 1))
            ret = ret.Replace("%CREATED%", finfo.CreationTime.ToShortDateString & ", " & finfo.CreationTime.ToLongTimeString)
            ret = ret.Replace("%MODIFIED%", finfo.LastWriteTime.ToShortDateString & ", " & finfo.LastWriteTime.ToLongTimeString)

            'picture
            img_header = System.Drawing.Image.FromFile(my_filename)
            ' Only the vertical resolution is reported as the dpi value.
            ret = ret.Replace("%PICTURESIZE%", String.Format("{0}x{1} pixels, {2} dpi", img_header.Width, img_header.Height, img_header.VerticalResolution))
            ' Disposing at once releases the handle that Image.FromFile keeps on the file.
            img_header.Dispose()
            img_header = Nothing

        Catch ex As Exception

        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Builds one HTML table for a metadata class by matching each row's upper-cased class name (or
    ''' its IFD, for EXIF rows) against the section name chosen here, e.g. a row of class Exif in
    ''' IFD GPSInfo lands in the GPSINFO table.
    ''' </summary>
    Private Function GetMetadataTable(ByVal Typ As Metadata_Class) As Vysledky
        Dim ret As String = ""
        Dim pocet As Integer = 0
        Dim vysl As Vysledky
        Dim txt As String = ""

        Try
            ' An enum value outside these six leaves txt empty, so only rows whose compared name
            ' is empty would match.
            Select Case Typ
                Case Metadata_Class.IFD0
                    txt = "IFD0"
                Case Metadata_Class.EXIF
                    txt = "EXIF"
                Case Metadata_Class.IPTC
                    txt = "IPTC"
                Case Metadata_Class.GPSinfo
                    txt = "GPSINFO"
                Case Metadata_Class.XMP
                    txt = "XMP"
                Case Metadata_Class.tEXt
                    txt = "TEXT"
            End Select

            ret &= "<table class=""tabulka"" cellpadding=""3"" >"
            ret &= "<tr>"

            ' Message 93 is a semicolon-separated list and each part becomes one header cell;
            ' MakeTxtList writes the same list as the text header.
            For Each m As String In MDXML.Get_MessagesByID(93, "").Split(";")
                ret &= String.Format("<th class=""zahlavi"">{0}</th>", m)
            Next
            ret &= "</tr>"

            For Each m As MD_row In my_MD.Values
                ' EXIF rows are split into sections by their IFD (IFD0, Exif, GPSInfo).
                If If(m.TagClass.ToUpper = "EXIF", m.IFD.ToUpper, m.TagClass.ToUpper) = txt Then
                    ret &= "<tr>"
                    ' Every value is HTML-encoded, and the tag's description goes into the title
                    ' attribute, where it shows as a hover tooltip.
                    ret &= String.Format("<td class=""bunka"" title=""{1}"">{0}</td>", System.Net.WebUtility.HtmlEncode(m.Tag), System.Net.WebUtility.HtmlEncode(m.Description))
                    ret &= String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(m.Name))
                    ret &= String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(m.Type))
                    ret &= String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(GetStringValue(m)))
                    ret &= "</tr>"
                    pocet += 1
                End If
            Next
            ret &= "</table>"

            ' A table with only its header row is dropped, so the template shows nothing for an
            ' empty section.
            If pocet = 0 Then ret = ""

        Catch ex As Exception
            ret = ""
            pocet = 0
        End Try
        vysl.HTML = ret
        vysl.Pocet = pocet
        Return vysl
    End Function

    ''' <summary>
    ''' Carries the table HTML together with its row count so CreateReport can fill both
    ''' placeholders from one pass.
    ''' </summary>
    Private Structure Vysledky
        Dim HTML As String
        Dim Pocet As Integer
    End Structure


    ''' <summary>
    ''' Lets the user pick a target file and picks the format from its extension, compared in upper
    ''' case: .txt, .html or .xml.
    ''' </summary>
    Public Sub Export2File()

        Dim txt As String = ""
        Dim str As System.IO.StreamWriter = Nothing
        Dim wrtr As System.Xml.XmlTextWriter = Nothing

        Dim sw As New SaveFileDialog
        With sw
            .Filter = MDXML.Get_MessagesByID(56, "")
            .AddExtension = True
            .OverwritePrompt = True
            ' A cancelled dialog ends here before any file is created.
            If Not .ShowDialog = Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        Select Case IO.Path.GetExtension(sw.FileName.ToUpper)
            Case ".TXT"
                'TEXT
                str = New System.IO.StreamWriter(sw.FileName, False, System.Text.Encoding.UTF8)

                txt = MakeTxtList()

                str.Write(txt)
                str.Close()
                str = Nothing

            Case ".HTML"
                'HTML
                Dim rep As String = CreateReport()
                ' An empty path means CreateReport failed, so nothing is copied and the status
                ' text is not updated.
                If rep = "" Then Exit Sub
                ' The temp report is copied over the chosen file; overwriting was already
                ' confirmed through OverwritePrompt.
                IO.File.Copy(rep, sw.FileName, True)

            Case ".XML"
                'XML
                wrtr = New System.Xml.XmlTextWriter(sw.FileName, System.Text.Encoding.UTF8)
                With wrtr
                    .Formatting = Xml.Formatting.Indented
                    .Indentation = 4
                    .WriteStartDocument()
                    .WriteComment(my_filename & " exported by " & Application.ProductName)
                    .WriteStartElement("File")
                    .WriteAttributeString("Name", my_filename)

                    For Each m As MD_row In my_MD.Values
                        .WriteStartElement("Tag")
                        ' The ID joins class and name, e.g. class EXIF and name Make give
                        ' EXIF.Make.
                        .WriteAttributeString("ID", m.TagClass & "." & m.Name)

                        .WriteElementString("Class", m.TagClass)
                        .WriteElementString("TagName", m.Name)
                        .WriteElementString("Type", m.Type)
                        .WriteElementString("Value", GetStringValue(m))
                        .WriteElementString("X-path", m.Xpath)

                        .WriteEndElement()
                    Next

                    .WriteEndElement()
                    .WriteEndDocument()
                    .Flush()
                    .Close()
                End With
                wrtr = Nothing
        End Select

        basicWindow.StatusBar.Text = String.Format(MDXML.Get_MessagesByID(57, ""), sw.FileName)
    End Sub

    ''' <summary>
    ''' Writes the message-93 header and then one line per row with tag, name, type, value and
    ''' description joined by semicolons, as is, without quoting.
    ''' </summary>
    Private Function MakeTxtList() As String
        Dim ret As String = ""

        'hlavicka
        ret &= MDXML.Get_MessagesByID(93, "") & (vbCrLf)

        'vypis tagu
        For Each m As MD_row In my_MD.Values
            ret &= String.Format("{0};{1};{2};{3};{4}", m.Tag, m.Name, m.Type, GetStringValue(m), m.Description)
            ret &= (vbCrLf)
        Next

        Return ret
    End Function

End Class
