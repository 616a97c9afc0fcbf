Imports System.io

''' <summary>
''' Builds a new file name from a pattern by replacing {…} tokens with filesystem facts and metadata
''' values. The constructor reads the current photo, its metadata and the printable tag table into
''' fields, and later calls reuse them.
''' </summary>
<Serializable()> _
Public Class RenamePatternClass

    Private fi As IO.FileInfo = Nothing
    Private AktualniFotka As String = ""
    Private JenJmenoSouboru As String = ""
    Private Pripona As String = ""
    ''' <summary>
    ''' Holds the metadata of the file being renamed. GetRenamedFilename replaces it whenever a
    ''' PicturePath is passed, so a later call without a path reads the metadata of the last path
    ''' given, not of the current photo.
    ''' </summary>
    Private md As Global.EXIFeditor.EXIFeditor.Metadata = Nothing
    Private Mdata As New Hashtable
    Private dt As MDXMLclass.metadata_printableDataTable = Nothing
    ''' <summary>
    ''' GetFilenameVariables offers these tokens. GetRenamedFilename replaces them first, before the
    ''' general pass that scans for braces.
    ''' </summary>
    Private FilesystemVars() As String = New String() {"{filename}", "{Filename}", "{FILENAME}", "{filesize}", "{filesizeKB}", _
                                                       "{filesizeMB}", "{filecreated}", "{filemodification}"}
    ''' <summary>
    ''' Reads the tag table and the current photo's metadata once, up front. The photo is whatever
    ''' funkce.GetCurrentFileName returns when the object is built.
    ''' </summary>
    Sub New(ByVal MDXML As MDXMLclass)
        dt = MDXML.Get_Metadata_Printable_Datatable()
        AktualniFotka = funkce.GetCurrentFileName()
        md = New Global.EXIFeditor.EXIFeditor.Metadata(AktualniFotka)
        md.ReadAllMetadata()
    End Sub

    Public Function GetFilenameVariables() As String()
        Dim loc_vars() As String = Nothing
        Try
            ' Returns the field array itself, so a caller that edits an element changes the list
            ' for every later call.
            loc_vars = FilesystemVars
        Catch ex As Exception

        End Try
        Return loc_vars
    End Function

    Public Function GetTagVariables() As String()
        Dim loc_vars() As String = Nothing
        Dim lngIndex As Integer = 0
        Dim row As MDXMLclass.metadata_printableRow
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Sized to the row count, so an empty table gives a zero-length array. If something
            ' fails, the result is Nothing or a partly filled array, and the cursor is still reset
            ' afterwards.
            ReDim loc_vars(dt.Rows.Count - 1)
            For Each row In dt.Rows
                loc_vars(lngIndex) = row.TagFullName
                lngIndex += 1
            Next
        Catch ex As Exception

        End Try
        Cursor.Current = Cursors.Default
        Return loc_vars
    End Function

    Public Function GetRenamedFilename(ByVal Pattern As String, Optional ByVal PicturePath As String = "") As String
        Dim loc_pattern As String = Pattern
        Dim lngStartSearchPosition As Integer = 0
        Dim lngStartBracketPosition As Integer = 0
        Dim lngEndBracketPosition As Integer = 0
        Dim strVariableName As String = ""
        Dim strVariableValue As String = ""
        Dim strExtractedVariable As String = ""
        Dim lstExtractedVars As New ArrayList
        Dim lngCurrentPoint As Integer = 0
        Dim lngVariableCount As Integer = 0
        Dim MD_row As Global.EXIFeditor.EXIFeditor.Metadata.MD_row
        Dim DirectoryName As String = ""
        Dim FileName As String = ""
        Try

        ' Without a path, the current photo and the constructor's metadata are used and
        ' DirectoryName stays empty, so the result is a bare name. With a path, the result keeps
        ' its folder.
        If PicturePath = "" Then
            FileName = AktualniFotka
        Else
            FileName = Path.GetFileName(PicturePath)
            DirectoryName = Path.GetDirectoryName(PicturePath)
            md = New Global.EXIFeditor.EXIFeditor.Metadata(PicturePath)
            md.ReadAllMetadata()
        End If
        JenJmenoSouboru = Path.GetFileNameWithoutExtension(FileName)
        Pripona = Path.GetExtension(FileName)

        'File system variables:
        Try
            fi = New FileInfo(Path.Combine(DirectoryName, FileName))
            loc_pattern = loc_pattern.Replace("{filename}", JenJmenoSouboru.ToLower)
            ' Capitalises only the first character, so "IMG_0042" becomes "Img_0042". An empty
            ' base name makes Chars(0) fail, and the Catch then skips this token and every later
            ' filesystem token.
            loc_pattern = loc_pattern.Replace("{Filename}", UCase(JenJmenoSouboru.Chars(0)) & JenJmenoSouboru.Substring(1).ToLower)
            loc_pattern = loc_pattern.Replace("{FILENAME}", JenJmenoSouboru.ToUpper)
            loc_pattern = loc_pattern.Replace("{filesize}", fi.Length)
            ' Sizes use Math.Round's default round-to-even rule: 1,536,000 bytes gives 1500 KB,
            ' and 1.46 MB rounds to 1 MB.
            loc_pattern = loc_pattern.Replace("{filesizeKB}", Math.Round(fi.Length / 1024, 0))
            loc_pattern = loc_pattern.Replace("{filesizeMB}", Math.Round(fi.Length / 1048576, 0))
            ' The "d" format is the current culture's short date pattern, which may contain
            ' slashes; the invalid-character pass below turns those into underscores.
            loc_pattern = loc_pattern.Replace("{filecreated}", fi.CreationTime.ToString("d"))
            loc_pattern = loc_pattern.Replace("{filemodification}", fi.LastWriteTime.ToString("d"))
        Catch ex As Exception

        End Try

        'Metadata tokens:
        Try
            Do
                ' Collects each remaining {…} span from left to right, resuming the search at each
                ' closing brace. A brace with no closing partner ends the scan.
                lngStartBracketPosition = loc_pattern.IndexOf("{", lngCurrentPoint)
                If lngStartBracketPosition <> -1 Then
                    lngEndBracketPosition = loc_pattern.IndexOf("}", lngStartBracketPosition)
                    If lngEndBracketPosition = -1 Then Exit Do
                    strExtractedVariable = loc_pattern.Substring(lngStartBracketPosition, 1 + lngEndBracketPosition - lngStartBracketPosition)
                    lstExtractedVars.Add(strExtractedVariable)
                    lngCurrentPoint = lngEndBracketPosition
                End If
            Loop Until lngCurrentPoint >= loc_pattern.Count Or lngStartBracketPosition = -1
            For Each strExtractedVariable In lstExtractedVars
                strVariableName = strExtractedVariable.Replace("{", "")
                strVariableName = strVariableName.Replace("}", "")
                ' Keeps only the text after the first dot, so "{EXIF.Model}" looks up "Model". A
                ' token without a dot is looked up whole, because IndexOf returns -1 and the
                ' substring then starts at 0.
                strVariableName = strVariableName.Substring(strVariableName.IndexOf(".") + 1)
                MD_row = md.Item(strVariableName)
                strVariableValue = Global.EXIFeditor.EXIFeditor.Metadata.GetStringValue(MD_row)
                ' A tag with no string value removes its token from the name. An exception
                ' anywhere in this loop leaves the remaining tokens in place.
                If strVariableValue Is Nothing Then
                    loc_pattern = loc_pattern.Replace(strExtractedVariable, "")
                Else
                    loc_pattern = loc_pattern.Replace(strExtractedVariable, strVariableValue)
                End If
            Next
        Catch ex As Exception

        End Try
        Catch ex As Exception

        End Try

        For lngCurrentPoint = 0 To loc_pattern.Length - 1
            ' Replace swaps every occurrence of the offending character at once, so one hit cleans
            ' the whole string. The length stays the same, which keeps the loop bounds valid.
            If Path.GetInvalidFileNameChars.Contains(loc_pattern.Chars(lngCurrentPoint)) Then
                loc_pattern = loc_pattern.Replace(loc_pattern.Chars(lngCurrentPoint), "_")
            End If
        Next
        loc_pattern = loc_pattern.Trim
        ' The original extension is appended after trimming, so patterns never include it and only
        ' the pattern part is trimmed.
        loc_pattern = loc_pattern & Pripona
        If DirectoryName <> "" Then
            loc_pattern = Path.Combine(DirectoryName, loc_pattern)
        End If
        Return loc_pattern
    End Function

End Class
