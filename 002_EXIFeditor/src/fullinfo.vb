' Shows a table of metadata rows in a list view and lets the user copy it or save it to a file.
' The caller sets Filename and MData before the form loads. On load, DisplayData fills the list,
' builds one group table per column and groups the rows by column 0. MakeList feeds the clipboard
' menus and the text export. Export2File writes TXT, HTML or XML, choosing by file extension. The
' camera make and model are kept in Me.Tag, and a toolbar button uses them to open an info URL.
Imports System.Xml
Public Class fullinfo
    ''' <summary>
    ''' Caption text for the window. It must be set before Load, because DisplayData reads it only
    ''' once.
    ''' </summary>
    Dim fn As String = ""
    ''' <summary>
    ''' One Hashtable per list column, mapping cell text to its ListViewGroup. DisplayData fills it
    ''' and SetGroups reads it.
    ''' </summary>
    Dim groupTables() As Hashtable
    ''' <summary>
    ''' Every value must be an EXIFeditor.Metadata.MD_row, because DisplayData casts each value to
    ''' that type. An empty table gives an empty list and a zero count.
    ''' </summary>
    Dim MD As New Hashtable

    WriteOnly Property Filename() As String
        Set(ByVal value As String)
            fn = value
        End Set

    End Property


    ''' <summary>
    ''' Only read by DisplayData during Load, so a value assigned after the form is shown is not
    ''' displayed.
    ''' </summary>
    WriteOnly Property MData As Hashtable
        Set(value As Hashtable)
            MD = value
        End Set
    End Property

    Private Sub fullinfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisplayData()

    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        ' Subitem 0 is the tag class and subitem 3 the name, so the search text is "Class.Name".
        ' For example, class "A" and name "B" give "A.B". This relies on the other window's combo
        ' listing entries in that form.
        Dim s As ListViewItem = ListView1.SelectedItems(0)
        Dim S2 As String

        S2 = s.Text & "." & s.SubItems(3).Text
        basicWindow.GroupedComboBox1.SelectedIndex = basicWindow.GroupedComboBox1.FindString(S2)
    End Sub

    ''' <summary>
    ''' Builds tab-separated text: one header line of column titles, then one line per included row.
    ''' Every cell, including the last, is followed by a tab before the CrLf.
    ''' </summary>
    Private Function MakeList(ByVal OnlySelected As Boolean) As String
        Dim S As String = ""
        Dim SL As String = ""
        For Each ch As ColumnHeader In ListView1.Columns
            SL &= ch.Text & ControlChars.Tab
        Next
        SL &= ControlChars.CrLf
        For Each LVI As ListViewItem In ListView1.Items
            S = ""

            ' True for every row when OnlySelected is False, otherwise only for selected rows. The
            ' header line is written either way.
            If (LVI.Selected Or (OnlySelected = False)) = True Then
                For Each LVS As ListViewItem.ListViewSubItem In LVI.SubItems
                    S &= LVS.Text & ControlChars.Tab
                Next
                SL &= S & ControlChars.CrLf
            End If

        Next
        Return SL
    End Function

    ' Copy all to the clipboard
    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click
        Clipboard.SetText(MakeList(False))
        Form1.StatusBar.Text = MDXML.Get_MessagesByID(55, "")
    End Sub

    Private Sub SelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToolStripMenuItem.Click
        Clipboard.SetText(MakeList(True))
        Form1.StatusBar.Text = MDXML.Get_MessagesByID(55, "")
    End Sub

    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        Export2File()

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Export2File()
    End Sub

    ''' <summary>
    ''' Picks the format from the upper-cased extension of the chosen name, so ".txt" and ".TXT"
    ''' both match. Any other extension writes nothing, but the status message at the end is still
    ''' shown.
    ''' </summary>
    Private Sub Export2File()
        Dim FS As IO.StreamWriter
        Dim str As String = ""
        Dim S As String = ""
        Dim HTML As String = ""

        Dim SFD As New SaveFileDialog
        With SFD
            .Filter = MDXML.Get_MessagesByID(56, "")
            .AddExtension = True
            .OverwritePrompt = True
            If Not (.ShowDialog = DialogResult.OK) Then
                Return
            End If

            FS = Nothing

            Dim xw As XmlTextWriter = Nothing
            Dim strng As String = IO.Path.GetExtension(SFD.FileName.ToUpper)
            Select Case strng
                Case ".TXT"
                    ' Writes the same tab-separated text as the clipboard "All" command, replacing
                    ' any existing file.
                    FS = New IO.StreamWriter(SFD.FileName, False, System.Text.Encoding.Default)
                    S = MakeList(False)
                    FS.Write(S)
                    FS.Close()
                    FS = Nothing

                Case ".HTML"
                    FS = New IO.StreamWriter(SFD.FileName, False, System.Text.Encoding.Default)
                    ' The template's placeholders are filled by plain string replacement. Only the
                    ' caption and the cell texts are HTML-encoded; product name, version and
                    ' homepage are inserted as they are.
                    HTML = My.Resources.export_templ
                    HTML = HTML.Replace("{filename}", System.Net.WebUtility.HtmlEncode(Me.Text))
                    HTML = HTML.Replace("{productname}", My.Application.Info.ProductName)
                    HTML = HTML.Replace("{version}", My.Application.Info.Version.ToString)
                    HTML = HTML.Replace("{homepage}", My.Settings.Homepage)
                    For Each LVI As ListViewItem In ListView1.Items
                        ' Each row becomes six cells: class, tag, name, type, value and
                        ' description. The hex column (subitem 1) is not exported.
                        S &= "<tr>" & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.Text)) & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.SubItems(2).Text)) & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.SubItems(3).Text)) & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.SubItems(4).Text)) & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.SubItems(5).Text)) & ControlChars.NewLine
                        S &= String.Format("  <td height=""25%""><b>{0}</b></td>", System.Net.WebUtility.HtmlEncode(LVI.SubItems(6).Text)) & ControlChars.NewLine
                        S &= "</tr>" & ControlChars.NewLine

                    Next

                    HTML = HTML.Replace("{data}", S)
                    ' S is reused by the HTML branch, so it is cleared once its rows are in the
                    ' page.
                    S = ""
                    HTML = HTML.Replace("{date}", Now.ToShortDateString & " " & Now.ToShortTimeString)

                    FS.Write(HTML)
                    FS.Close()

                    FS = Nothing

                Case ".XML"
                    ' Each row becomes one Tag element whose attributes hold the same six columns
                    ' as the HTML export, again without the hex column. The writer escapes the
                    ' attribute values.
                    xw = New XmlTextWriter(SFD.FileName, System.Text.Encoding.Default)

                    With xw
                        .Formatting = Formatting.Indented
                        .Indentation = 4
                        .WriteStartDocument()
                        .WriteComment(Me.Text & " exported by " & Application.ProductName)
                        .WriteStartElement("ExifEditor")
                        For Each LVI As ListViewItem In ListView1.Items
                            .WriteStartElement("Tag")
                            .WriteAttributeString("Class", LVI.Text)
                            .WriteAttributeString("ID", LVI.SubItems(2).Text)
                            .WriteAttributeString("Name", LVI.SubItems(3).Text)
                            .WriteAttributeString("Type", LVI.SubItems(4).Text)
                            .WriteAttributeString("Value", LVI.SubItems(5).Text)
                            .WriteAttributeString("Description", LVI.SubItems(6).Text)
                            .WriteEndElement()
                        Next
                        .WriteEndElement()
                        .WriteEndDocument()
                        .Flush()
                        .Close()
                    End With

                    xw = Nothing
                Case Else

            End Select

            ' Message 57 is used as a format string with the chosen file name in {0}.
            Form1.StatusBar.Text = String.Format(MDXML.Get_MessagesByID(57, ""), .FileName)

        End With


    End Sub

    Private Sub AllToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem1.Click
        Clipboard.SetText(MakeList(False))
        Form1.StatusBar.Text = MDXML.Get_MessagesByID(55, "")
    End Sub

    Private Sub SelectedOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedOnlyToolStripMenuItem.Click
        Clipboard.SetText(MakeList(True))
        Form1.StatusBar.Text = MDXML.Get_MessagesByID(55, "")

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim S As String

        ' Me.Tag holds the trimmed make and model set by DisplayData. An empty value means there
        ' is nothing to look up.
        If (Me.Tag Is Nothing Or Me.Tag = "") Then Exit Sub
        S = Me.Tag.ToString
        ' Spaces become "+" before the text goes into the {0} slot of the URL setting. For
        ' example, make "A B" and model "C" give "A B C", which becomes "A+B+C".
        S = S.Replace(" ", "+")
        S = String.Format(My.Settings.URL_Info_about_camera, S)
        Process.Start(S)
    End Sub

#Region " Classes "



    ''' <summary>
    ''' Orders groups by header text using String.Compare. Only SortOrder.Ascending keeps that
    ''' order; any other value, including None, reverses it.
    ''' </summary>
    Private Class ListViewGroupSorter
        Implements IComparer
        Private order As SortOrder

        Public Sub New(ByVal theOrder As SortOrder)
            order = theOrder
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements _
                        System.Collections.IComparer.Compare
            Dim result As Integer
            result = String.Compare(CType(x, ListViewGroup).Header, _
                                    CType(y, ListViewGroup).Header)
            If order = SortOrder.Ascending Then
                Return result
            Else
                Return -result
            End If
        End Function
    End Class

#End Region

#Region " Own routines "

    ''' <summary>
    ''' Fills the list, builds the group tables, applies grouping and sets up the camera button.
    ''' Because Load calls it once, it assumes the list starts empty.
    ''' </summary>
    Private Sub DisplayData()
        Dim LI As New ListViewItem
        Dim S As String = ""
        Dim Hash As New Hashtable
        Try
            Me.Text = fn
            ' Make and model are joined by a space and trimmed, so S is empty only when both are
            ' empty or blank.
            S = EXIFeditor.Metadata.GetEXIFMake(MD) & " " & EXIFeditor.Metadata.GetEXIFModel(MD)
            S = S.Trim
            For Each MR As EXIFeditor.Metadata.MD_row In MD.Values
                ' Subitem layout is: 0 class, 1 tag in hex (empty if the tag is not numeric), 2
                ' tag, 3 name, 4 type, 5 value text, 6 description. ItemActivate and both exports
                ' depend on these indexes.
                LI = ListView1.Items.Add(MR.TagClass)
                If IsNumeric(MR.Tag) Then
                    LI.SubItems.Add(funkce.Dec2Hex(CInt(MR.Tag)))
                Else
                    LI.SubItems.Add(String.Empty)
                End If
                LI.SubItems.Add(MR.Tag)
                LI.SubItems.Add(MR.Name)
                LI.SubItems.Add(MR.Type)
                LI.SubItems.Add(EXIFeditor.Metadata.GetStringValue(MR))
                LI.SubItems.Add(MR.Description)
            Next
            status.Text = String.Format(MDXML.Get_MessagesByID(58, ""), ListView1.Items.Count)
        Catch ex As Exception
            ' On an exception, rows added before the failure stay in the list and the error text
            ' replaces the count. Grouping below still runs.
            status.Text = ex.Message
        End Try



        ' A VB ReDim bound is the upper index, so slots 0 to Count-1 are filled by the loop.
        ReDim groupTables(ListView1.Columns.Count)

        For col As Integer = 0 To ListView1.Columns.Count - 1
            groupTables(col) = CreateGroupsTable(col)
        Next col

        ' The initial grouping is by column 0, the tag class.
        SetGroups(0)

        ToolStripButton3.Text = S
        Me.Tag = S
        ' The button is hidden when there is no make or model to search for.
        ToolStripButton3.Visible = Not (S.Equals(""))

    End Sub

    ''' <summary>
    ''' Makes one group per distinct cell text in the given column, with the header equal to that
    ''' text. Repeated texts reuse the first group, and empty cells share one empty-header group.
    ''' </summary>
    Private Function CreateGroupsTable(ByVal column As Integer) As Hashtable
        Dim theColumnTable As New Hashtable
        Dim theGroup As String
        For Each theItem As ListViewItem In ListView1.Items
            theGroup = theItem.SubItems(column).Text
            If (column = 0) Then
                theGroup = theGroup.Substring(0)
            End If
            If Not theColumnTable.Contains(theGroup) Then
                theColumnTable.Add(theGroup, _
                    New ListViewGroup(theGroup, HorizontalAlignment.Left))
            End If
        Next theItem

        Return theColumnTable

    End Function

    ''' <summary>
    ''' Rebuilds the list's groups from the prebuilt table for one column, sorted according to
    ''' ListView1.Sorting, and moves each item into its group. The column must have been prepared by
    ''' CreateGroupsTable.
    ''' </summary>
    Private Sub SetGroups(ByVal column As Integer)

        ListView1.Groups.Clear()

        Dim theGroups As Hashtable
        theGroups = groupTables(column)

        ' The upper bound is Count-1, so an empty table gives a zero-length array and no groups
        ' are added.
        Dim arrayGroup(theGroups.Count - 1) As ListViewGroup

        theGroups.Values.CopyTo(arrayGroup, 0)

        Array.Sort(arrayGroup, New ListViewGroupSorter(ListView1.Sorting))

        ListView1.Groups.AddRange(arrayGroup)

        Dim theGroup As String
        For Each theItem As ListViewItem In ListView1.Items
            theGroup = theItem.SubItems(column).Text
            If (column = 0) Then
                theGroup = theGroup.Substring(0)
            End If
            ' Uses the same key text as CreateGroupsTable, so every item finds the group created
            ' from its own cell.
            theItem.Group = theGroups(theGroup)
        Next theItem

        Return
    End Sub ' SetGroups
#End Region

End Class ' fullinfo
