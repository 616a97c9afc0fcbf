''' <summary>
''' Tŕída slouží pro naplnění HTML sablony daty v Metadata
''' </summary>
Public Class FillInfoHTML

    Private Structure Vysledky
        Dim HTML As String
        Dim Pocet As Integer
    End Structure

    ''' <summary>
    ''' Metadata rows keyed by their Name. Because this is a SortedList, every pass over Values (the
    ''' report tables, the TXT export and the XML export) yields the rows in ascending name order.
    ''' </summary>
    Dim my_MD As New SortedList
    Dim my_filename As String = ""

    ''' <summary>
    ''' Copies each MD_row from the hashtable into my_MD under its Name. SortedList.Add throws on a
    ''' duplicate or null key, so two rows with the same Name make construction fail.
    ''' </summary>
    Sub New(ByVal SeznamTagu As Hashtable, ByVal Filename As String)
        For Each polozka As EXIFeditor.Metadata.MD_row In SeznamTagu.Values
            my_MD.Add(polozka.Name, polozka)
        Next
        ' Path used by ReplaceFileInfo to read the file's size, dates and image dimensions, and
        ' written into the report and the XML export.
        my_filename = Filename
    End Sub

    ''' <summary>
    ''' Vygeneruje HTML report
    ''' </summary>
    Public Function CreateReport() As String
        ' Holds the path of the written temporary HTML file, or an empty string if any step
        ' throws. Export2File relies on the empty string to detect failure.
        Dim vysledek As String = ""
        Dim HTMLsoubor As String = ""
        Dim rs As Vysledky

        Try
            HTMLsoubor = My.Resources.fullview
            ' %DOCPATH% becomes the working directory with backslashes turned into forward
            ' slashes, followed by "/doc". For example, C:\App becomes C:/App/doc, so links in the
            ' template resolve against that folder.
            HTMLsoubor = HTMLsoubor.Replace("%DOCPATH%", GetWorkdir.Replace("\", "/") + "/doc")
            ' File facts are substituted first. ReplaceFileInfo swallows its own errors, so an
            ' unreadable file leaves some placeholders unfilled instead of aborting the report.
            HTMLsoubor = ReplaceFileInfo(HTMLsoubor)

            ' Each section repeats the same two replacements: the table markup and its row count.
            ' The Integer count is converted implicitly to a string, so a section with no rows
            ' shows "0" and an empty table.
            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.IFD0)
            HTMLsoubor = HTMLsoubor.Replace("%IFDTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%ifditems%", rs.Pocet)

            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.EXIF)
            HTMLsoubor = HTMLsoubor.Replace("%EXIFTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%exifitems%", rs.Pocet)

            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.IPTC)
            HTMLsoubor = HTMLsoubor.Replace("%IPTCTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%iptcitems%", rs.Pocet)

            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.GPSinfo)
            HTMLsoubor = HTMLsoubor.Replace("%GPSTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%gpsitems%", rs.Pocet)

            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.XMP)
            HTMLsoubor = HTMLsoubor.Replace("%XMPTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%xmpitems%", rs.Pocet)


            rs = GetMetadataTable(EXIFeditor.Metadata.Metadata_Class.tEXt)
            HTMLsoubor = HTMLsoubor.Replace("%TEXTTABLE%", rs.HTML)
            HTMLsoubor = HTMLsoubor.Replace("%textitems%", rs.Pocet)


            HTMLsoubor = HTMLsoubor.Replace("%FILENAME%", my_filename)
            ' The timestamp is the local time when the report is generated, written as a long date
            ' followed by a short time.
            HTMLsoubor = HTMLsoubor.Replace("%TIME%", Now.ToLongDateString + " " + Now.ToShortTimeString)

            HTMLsoubor = HTMLsoubor.Replace("%APPINFO%", String.Format("{0} ver. {2}, {1}", My.Application.Info.ProductName, My.Application.Info.Copyright, My.Application.Info.Version.ToString))

            ' WriteAllText with append set to False overwrites any existing content at the
            ' temporary path.
            vysledek = GetTempFilename(".html")

            My.Computer.FileSystem.WriteAllText(vysledek, HTMLsoubor, False)
        Catch ex As Exception
            vysledek = ""

        End Try

        Return vysledek

    End Function

    ''' <summary>
    ''' Fills %FILESIZE%, %CREATED%, %MODIFIED% and %PICTURESIZE% from my_filename. Size is in
    ''' kilobytes rounded to one decimal: 150000 bytes gives 150000/1024 = 146.48…, shown as 146.5.
    ''' Replacements made before an exception are kept.
    ''' </summary>
    Private Function ReplaceFileInfo(ByVal htm As String) As String
        Dim result As String = htm
        Dim my_File As System.IO.FileInfo = Nothing
        Dim velikost As Long = 0
        Dim my_image As System.Drawing.Image = Nothing
        Try
            my_File = New System.IO.FileInfo(my_filename)
            velikost = my_File.Length
            result = result.Replace("%FILESIZE%", Math.Round(velikost / 1024, 1))
            result = result.Replace("%CREATED%", my_File.CreationTime.ToShortDateString + ", " + my_File.CreationTime.ToLongTimeString)
            result = result.Replace("%MODIFIED%", my_File.LastWriteTime.ToShortDateString + ", " + my_File.LastWriteTime.ToLongTimeString)
            ' The image is loaded only after the file-system values are filled, so a file that
            ' cannot be read as an image still gets its size and dates. Only VerticalResolution is
            ' reported as the dpi.
            my_image = System.Drawing.Image.FromFile(my_filename)
            result = result.Replace("%PICTURESIZE%", String.Format("{0}x{1} pixels, {2} dpi", my_image.Width, my_image.Height, my_image.VerticalResolution))
            ' Releases the file handle that Image.FromFile keeps open for the lifetime of the
            ' image.
            my_image.Dispose()
            my_image = Nothing
        Catch ex As Exception

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Vráti HTML tabulku s vyplněnými hodnotami
    ''' </summary>
    ''' <param name="Typ">Typ metadat</param>
    ''' <returns>HTML tabulku</returns>
    Private Function GetMetadataTable(ByVal Typ As EXIFeditor.Metadata.Metadata_Class) As Vysledky
        ' Builds one section table from my_MD and counts its rows; CreateReport calls this once
        ' per metadata class.
        Dim vysledek As String = ""
        Dim pocet As Integer = 0
        Dim rs As New Vysledky
        Dim tmpstr As String = ""
        Dim sloupec As String
        Dim veta As EXIFeditor.Metadata.MD_row

        Try
            ' Maps the metadata class to the upper-case label that each row is compared against. A
            ' value outside these six cases leaves tmpstr empty.
            Select Case Typ
                Case EXIFeditor.Metadata.Metadata_Class.IFD0 : tmpstr = "IFD0"
                Case EXIFeditor.Metadata.Metadata_Class.EXIF : tmpstr = "EXIF"
                Case EXIFeditor.Metadata.Metadata_Class.IPTC : tmpstr = "IPTC"
                Case EXIFeditor.Metadata.Metadata_Class.GPSinfo : tmpstr = "GPSINFO"
                Case EXIFeditor.Metadata.Metadata_Class.XMP : tmpstr = "XMP"
                Case EXIFeditor.Metadata.Metadata_Class.tEXt : tmpstr = "TEXT"
            End Select

            vysledek += "<table class=""tabulka"" cellpadding=""3"" >"
            vysledek += "<tr>"
            ' The header row comes from message 93 split on ';', with one header cell per piece.
            ' MakeTxtList uses the same message as the first line of the TXT export.
            For Each sloupec In MDXML.Get_MessagesByID(93, "").Split(";")
                vysledek += String.Format("<th class=""zahlavi"">{0}</th>", sloupec)
            Next
            vysledek += "</tr>"

            ' For example, a row with TagClass "exif" and IFD "GPSInfo" compares as "GPSINFO" and
            ' lands in the GPSinfo table. A row with TagClass "xmp" compares as "XMP".
            For Each veta In my_MD.Values
                ' EXIF rows are split into sections by their IFD (IFD0, Exif, GPSInfo).
                If If(veta.TagClass.ToUpper = "EXIF", veta.IFD.ToUpper, veta.TagClass.ToUpper) = tmpstr Then
                    ' Tag, Name, Type and value are HTML-encoded. The Description appears only as
                    ' the tooltip of the tag cell.
                    vysledek += "<tr>"
                    vysledek += String.Format("<td class=""bunka"" title=""{1}"">{0}</td>", System.Net.WebUtility.HtmlEncode(veta.Tag), System.Net.WebUtility.HtmlEncode(veta.Description))
                    vysledek += String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(veta.Name))
                    vysledek += String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(veta.Type))
                    vysledek += String.Format("<td class=""bunka"" >{0}</td>", System.Net.WebUtility.HtmlEncode(EXIFeditor.Metadata.GetStringValue(veta)))
                    vysledek += "</tr>"
                    pocet += 1
                End If
            Next
            vysledek += "</table>"

            ' An empty section yields "", so its placeholder disappears rather than showing a
            ' header-only table.
            If pocet = 0 Then vysledek = ""

        Catch ex As Exception
            ' Any exception, for example from GetStringValue on a single row, discards the whole
            ' section.
            vysledek = "" : pocet = 0
        End Try

        rs.HTML = vysledek : rs.Pocet = pocet

        Return rs
    End Function

    ''' <summary>
    ''' Exports metadata list to file
    ''' </summary>
    Sub Export2File()
        ' The file extension chosen in the dialog picks the format: .txt gives a semicolon list,
        ' .html copies the report from CreateReport, and .xml writes one element per tag.
        Dim vystup As String = ""
        Dim p As New Windows.Forms.SaveFileDialog
        Dim sw As IO.StreamWriter = Nothing
        Dim tmpstr As String = ""
        Dim sufix As String = ""
        Dim veta As EXIFeditor.Metadata.MD_row

        With p
            .Filter = MDXML.Get_MessagesByID(56, "")
            .AddExtension = True
            .OverwritePrompt = True
            If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        End With

        sw = Nothing
        Dim xw As Xml.XmlTextWriter = Nothing
        ' The path is upper-cased, so ".Txt" and ".txt" both match. Any other extension writes
        ' nothing but still shows the status message.
        Select Case IO.Path.GetExtension(p.FileName.ToUpper)
            Case ".TXT"
                sw = New IO.StreamWriter(p.FileName, False, System.Text.Encoding.UTF8)
                vystup = MakeTxtList()
                sw.Write(vystup)
                sw.Close() : sw = Nothing
            Case ".HTML"
                Dim rep As String = CreateReport()
                ' An empty string means the report failed. Leaving here also skips the status
                ' message.
                If rep = "" Then Exit Sub
                ' Overwrite is allowed because the dialog has already asked for confirmation.
                IO.File.Copy(rep, p.FileName, True)
            Case ".XML"
                xw = New Xml.XmlTextWriter(p.FileName, System.Text.Encoding.UTF8)
                With xw
                    .Formatting = Xml.Formatting.Indented
                    .Indentation = 4
                    .WriteStartDocument()
                    .WriteComment(my_filename + " exported by " + Application.ProductName)
                    .WriteStartElement("File")
                    .WriteAttributeString("Name", my_filename)
                    For Each veta In my_MD.Values
                        .WriteStartElement("Tag")
                        ' The ID joins class and name with a dot; for example, class EXIF and name
                        ' Make give "EXIF.Make".
                        .WriteAttributeString("ID", veta.TagClass + "." + veta.Name)
                        .WriteElementString("Class", veta.TagClass)
                        .WriteElementString("TagName", veta.Name)
                        .WriteElementString("Type", veta.Type)
                        .WriteElementString("Value", EXIFeditor.Metadata.GetStringValue(veta))
                        .WriteElementString("X-path", veta.Xpath)
                        .WriteEndElement()
                    Next
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Flush()
                    .Close() : xw = Nothing
                End With
        End Select
        ' Message 57 serves as a format string with the chosen path in slot 0.
        basicWindow.StatusBar.Text = String.Format(MDXML.Get_MessagesByID(57, ""), p.FileName)
    End Sub

    ''' <summary>
    ''' Makes ';' separated list in TXT file format
    ''' </summary>
    Private Function MakeTxtList() As String
        ' Output is a header line followed by one CRLF-terminated line per row in the order
        ' Tag;Name;Type;Value;Description, sorted by name.
        Dim vysledek As String = ""
        Dim Veta As EXIFeditor.Metadata.MD_row

        vysledek = vysledek + MDXML.Get_MessagesByID(93, "") + vbCrLf
        For Each Veta In my_MD.Values
            vysledek = vysledek + String.Format("{0};{1};{2};{3};{4}", Veta.Tag, Veta.Name, Veta.Type, EXIFeditor.Metadata.GetStringValue(Veta), Veta.Description)
            vysledek = vysledek + vbCrLf
        Next

        Return vysledek
    End Function
End Class
