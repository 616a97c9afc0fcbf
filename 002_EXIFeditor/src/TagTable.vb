''' <summary>
''' Shows all tags of one photo in a grid. Values typed in the Value column become PopisZmen
''' changes in SeznamZmen, which the caller reads after OK; an emptied value removes the tag.
''' </summary>
Public Class TagTable
    ''' <summary>
    ''' The photo's tags (Values are Metadata.MD_row), set before ShowDialog.
    ''' </summary>
    Public mdata As Hashtable = Nothing
    Public FileName As String = ""
    ''' <summary>
    ''' Nothing until OK; then one PopisZmen per changed value.
    ''' </summary>
    Public SeznamZmen As ArrayList = Nothing

    Private Sub TagTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = String.Format("Tags of {0}", IO.Path.GetFileName(FileName))
        Try
            NaplnitTabulku()
        Catch ex As Exception
            Label1.Text = ex.Message
        End Try
    End Sub

    Private Sub NaplnitTabulku()
        If mdata Is Nothing Then Exit Sub
        Dim i As Integer
        For Each mdr As Metadata.MD_row In mdata.Values
            i = DataGridView1.Rows.Add(mdr.Tag, mdr.TagClass & "." & mdr.Name, mdr.Type, Metadata.GetStringValue(mdr))
            With DataGridView1.Rows(i)
                .Tag = mdr
                ' The shown text is kept to tell which values were edited.
                .Cells(3).Tag = .Cells(3).Value
                ' Binary values are shown but edited elsewhere (byte editor).
                .ReadOnly = (mdr.Type = Metadata.T_Byte Or mdr.Type = Metadata.T_Undefined)
            End With
        Next
        DataGridView1.Sort(Column2, System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim zmeny As New ArrayList
        Dim mdr As Metadata.MD_row
        Dim s As String
        DataGridView1.EndEdit()
        For Each r As DataGridViewRow In DataGridView1.Rows
            r.Cells(3).ErrorText = ""
            s = Convert.ToString(r.Cells(3).Value)
            If s <> Convert.ToString(r.Cells(3).Tag) Then
                mdr = CType(r.Tag, Metadata.MD_row)
                Try
                    zmeny.Add(New PopisZmen(mdr.Tag, mdr.TagClass & "." & mdr.Name, mdr.Type, mdr.Value, NovaHodnota(mdr, s), mdr.AdvancedFeatures))
                Catch ex As Exception
                    ' A value that does not fit the tag's type keeps the dialog open on that cell.
                    r.Cells(3).ErrorText = ex.Message
                    DataGridView1.CurrentCell = r.Cells(3)
                    Exit Sub
                End Try
            End If
        Next
        SeznamZmen = zmeny
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Converts the typed text to the value kept for the tag's type, as the main window's editors
    ''' do: dates "yyyy:MM:dd HH:mm:ss", rationals "n/d", GPS "50° 5"" 15'". XMP keeps text (dates
    ''' as yyyy-MM-dd). Empty text gives Nothing (removal); text that cannot be converted throws.
    ''' </summary>
    Private Function NovaHodnota(ByVal mdr As Metadata.MD_row, ByVal s As String) As Object
        Dim ret As Object = Nothing
        Dim xmp As Boolean = mdr.TagClass.Trim.ToUpper = "XMP"
        Dim d As Date
        If s = "" Then Return Nothing
        Select Case mdr.Type
            Case Metadata.T_Date, Metadata.T_Time
                If Not Date.TryParseExact(s, "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then d = CDate(s)
                If xmp Then ret = d.ToString("yyyy-MM-dd") Else ret = d
            Case Metadata.T_Rational, Metadata.T_SRational
                ret = Metadata.GetRationalFromString(s)
            Case Metadata.T_GPSRational
                ret = Metadata.GetGPSObject(s)
            Case Metadata.T_Comment
                If xmp Then ret = s Else ret = Metadata.GetCommentArray(s)
            Case Metadata.T_Short
                If xmp Then ret = s Else ret = CUShort(s)
            Case Metadata.T_Long
                If xmp Then ret = s Else ret = CULng(s)
            Case Else
                ret = s
        End Select
        If ret Is Nothing Then Throw New FormatException(String.Format("'{0}' is not a valid {1} value", s, mdr.Type))
        Return ret
    End Function

End Class
