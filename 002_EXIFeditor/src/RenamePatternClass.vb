''' <summary>
''' Turns a rename pattern into a file name. File-system placeholders such as {filename} or
''' {filesizeKB} are replaced first, then each remaining brace token is looked up in the file's
''' metadata and replaced by its text or removed. Characters not allowed in file names become
''' underscores, and the original extension is appended. When a full path was passed, its directory
''' is put in front. The constructor reads the current photo's metadata; a call with a path reads
''' that file instead and keeps it for later calls.
''' </summary>
<Serializable()> _
Public Class RenamePatternClass

    Dim fi As System.IO.FileInfo = Nothing
    Dim AktualniFotka As String = ""
    Dim JenJmenoSouboru As String = ""
    Dim Pripona As String = ""

    Dim md As EXIFeditor.Metadata = Nothing
    Dim Mdata As New Hashtable
    Dim dt As MDXMLclass.metadata_printableDataTable = Nothing
    Dim FilesystemVars() As String = New String() {"{filename}", "{Filename}", "{FILENAME}", "{filesize}", "{filesizeKB}", "{filesizeMB}", "{filecreated}", "{filemodification}"}

    Sub New(MDXML As MDXMLclass)
        dt = MDXML.Get_Metadata_Printable_Datatable()
        AktualniFotka = GetCurrentFileName()
        '' nacteni dat
        md = New EXIFeditor.Metadata(AktualniFotka)
        md.ReadAllMetadata()
    End Sub

    Function GetFilenameVariables() As String()
        Dim MyArray() As String = Nothing
        Try
            ' Hands out the field array itself, so a caller that changes an entry changes the
            ' list.
            MyArray = FilesystemVars
        Catch ex As Exception

        End Try
        Return MyArray
    End Function
    Function GetTagVariables() As String()

        Dim MyArray() As String = Nothing
        Dim i As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor

            ' If the table is Nothing this throws, the empty Catch lets Nothing be returned, and
            ' the cursor is reset after the Try either way.
            ReDim MyArray(dt.Rows.Count - 1)

            For Each MDR As MDXMLclass.metadata_printableRow In dt.Rows
                MyArray(i) = MDR.TagFullName
                i += 1
            Next
        Catch ex As Exception

        End Try
        Cursor.Current = Cursors.Default

        Return MyArray

    End Function
    Function GetRenamedFilename(Pattern As String, Optional FileName As String = "") As String

        Dim retVal As String = Pattern
        Dim zac As Integer = 0, kon As Integer
        Dim PocitadloO As Integer = 0
        Dim PocitadloZ As Integer = 0

        Dim nalezeno As String = ""
        Dim separeted As New ArrayList
        Dim MDkey As String = ""
        Dim MDP As String = ""
        Dim MDC As String = ""
        Dim MDR As EXIFeditor.Metadata.MD_row = Nothing
        Dim retstring As String = ""


        Try


            Try
                ' An empty FileName renames the current photo with no directory added; a full path
                ' supplies the name, the directory for the result and a fresh metadata read.
                If FileName = "" Then
                    MDC = AktualniFotka
                Else
                    MDC = System.IO.Path.GetFileName(FileName)
                    retstring = System.IO.Path.GetDirectoryName(FileName)

                    '' nacteni dat
                    md = New EXIFeditor.Metadata(FileName)
                    md.ReadAllMetadata()
                End If
                JenJmenoSouboru = System.IO.Path.GetFileNameWithoutExtension(MDC)
                Pripona = System.IO.Path.GetExtension(MDC)


                If FileName = "" Then
                    fi = New System.IO.FileInfo(MDC)
                Else
                    fi = New System.IO.FileInfo(FileName)
                End If


                retVal = retVal.Replace("{filename}", JenJmenoSouboru.ToLower)
                ' Capitalises only the first letter, so "hOLIDAY" gives "Holiday"; an empty name
                ' throws here, and the remaining file-system placeholders are then handled as
                ' metadata tokens below.
                retVal = retVal.Replace("{Filename}", UCase(JenJmenoSouboru(0)) & JenJmenoSouboru.Substring(1).ToLower)
                retVal = retVal.Replace("{FILENAME}", JenJmenoSouboru.ToUpper)
                retVal = retVal.Replace("{filesize}", fi.Length)
                ' Math.Round rounds halves to even: 1536 bytes is 1.5 KB and gives 2, while 2560
                ' bytes is 2.5 KB and also gives 2.
                retVal = retVal.Replace("{filesizeKB}", Math.Round(fi.Length / 1024, 0))
                retVal = retVal.Replace("{filesizeMB}", Math.Round(fi.Length / 1048576, 0))
                ' Uses the short date pattern of the current culture; separators that are invalid
                ' in file names, such as "/", later become underscores.
                retVal = retVal.Replace("{filecreated}", fi.CreationTime.ToString("d"))
                retVal = retVal.Replace("{filemodification}", fi.LastWriteTime.ToString("d"))


            Catch ex As Exception

            End Try

            Try

                PocitadloO = 0

                Do

                    ' Collects every "{...}" token and resumes the search after its closing brace.
                    ' An unmatched "{" ends the search.
                    zac = retVal.IndexOf("{", PocitadloO)
                    If zac <> -1 Then
                        kon = retVal.IndexOf("}", zac)
                        If kon = -1 Then Exit Do
                        nalezeno = retVal.Substring(zac, 1 + kon - zac)
                        separeted.Add(nalezeno)
                        ' The search resumes at the closing brace, so "{a{b}" yields the single
                        ' token "{a{b}".
                        PocitadloO = kon
                    End If

                Loop While Not (PocitadloO >= retVal.Count Or zac = -1)

                '' projdu kolekci a nahradim
                For Each par As String In separeted

                    ' The key is the text after the first dot, so "{EXIF.Model}" gives "Model";
                    ' with no dot, IndexOf returns -1 and the whole inner text is kept.
                    MDkey = par.Replace("{", "")
                    MDkey = MDkey.Replace("}", "")
                    MDkey = MDkey.Substring(MDkey.IndexOf(".") + 1)

                    '' nactu radek
                    '' pokud jej nemam tak nahradim nazev promenne prazdnou hodnotou
                    MDP = EXIFeditor.Metadata.GetStringValue(
                    CType(md.y(MDkey), EXIFeditor.Metadata.MD_row))
                    ' A row with no text removes the token; an exception stops the loop and leaves
                    ' later tokens unreplaced.
                    If MDP Is Nothing Then
                        retVal = retVal.Replace(par, "")
                    Else
                        retVal = retVal.Replace(par, MDP)
                    End If
                Next
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        ' Replace swaps every copy of the character at once and keeps the length, so the index
        ' stays valid; "a:b?" becomes "a_b_".
        For i As Integer = 0 To retVal.Length - 1
            If System.IO.Path.GetInvalidFileNameChars.Contains(retVal(i)) Then
                retVal = retVal.Replace(retVal(i), "_")
            End If
        Next


        ' Trimmed before the extension is added, so "Trip " with ".jpg" gives "Trip.jpg".
        retVal = retVal.Trim()
        retVal = retVal & Pripona

        If retstring <> "" Then
            retVal = System.IO.Path.Combine(retstring, retVal)
        End If


        Return retVal

    End Function

End Class
