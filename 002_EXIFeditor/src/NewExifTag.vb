' Lets the user pick a metadata tag from a grouped, searchable list, see its number, type and
' description, enter a value in an editor built for that tag, and confirm it as a new tag row.
' Loading reads the metadata table through the filter set by the search box and lists recently
' used tags first. Selecting an item fills the info boxes, binds the row to NewTag and builds the
' value editor at editLocation and editSize. Confirming reads the editor's value according to the
' tag class, records the tag in the settings history and closes with OK, and AddNewTag hands the
' row to the caller.
Imports MDXMLclass

Public Class NewExifTag
    ''' <summary>
    ''' Number base for the tag box, 10 or 16, taken from the radio buttons' Tag; any other value
    ''' shows decimal.
    ''' </summary>
    Dim tag_base As Integer       'typ taginfo left control (dec/hex)
    Dim NewTag As EXIFeditor.Metadata.MD_row
    ''' <summary>
    ''' SetValidation sets this to True on each OK click, and GetNewValue clears it on a failed read
    ''' so the OK handler stops before closing.
    ''' </summary>
    Dim spravne_zadani As Boolean   'je pøi validaci kontrolních prvkù nastaveno na true
    ''' <summary>
    ''' Tag types listed here are skipped while loading; since the array is empty, no type is
    ''' skipped.
    ''' </summary>
    Dim NezobrazujTagy() As String = {}      'pole typù tagù, které se nezobrazují
    Private editLocation As Point       'pozice zobrazení editovacích prvkù
    Private editSize As Size           'velikost editovacích prvkù
    ''' <summary>
    ''' DataTable.Select expression built by the search box; an empty string lists every tag.
    ''' </summary>
    Dim AktualniFiltr As String         'filtr tagù
    ''' <summary>
    ''' Owns the current value editor and its EditMode, which GetNewValue reads back.
    ''' </summary>
    Private MyControlsNewTag As New OvladaciPrvky       'objekt ovládacích prvkù editaèního okna

    ''' <summary> vrací nový tag. Pokud je nový tag Nothing, pak zrušena editace levého dolního okna v ovládacích prvcích </summary>
    Public Property AddNewTag() As EXIFeditor.Metadata.MD_row
        Set(ByVal value As EXIFeditor.Metadata.MD_row)
            NewTag = value
        End Set
        Get
            ' Set on every selection change and again on OK, so callers read the chosen row here
            ' after the dialog closes.
            Return NewTag
        End Get
    End Property

    ''' <summary>
    ''' The info boxes are refreshed and the row bound before the editor is rebuilt, so the editor
    ''' and its EditMode match the new tag when GetNewValue runs.
    ''' </summary>
    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupedComboBox1.SelectedIndexChanged
        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub
        ZobrazTag()
        NewTag = BindSelectedTag(GroupedComboBox1.SelectedItem)

        MyControlsNewTag.CreateSetEditControlNew(Me, NewTag, Nothing, editLocation, editSize, False, False)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' Both radio buttons share this handler; the sender's Tag string converts to the base,
        ' then the boxes are redrawn.
        tag_base = CInt(DirectCast(sender, RadioButton).Tag)
        ZobrazTag()
    End Sub
    Private Sub ZobrazTag()
        If GroupedComboBox1.SelectedItem Is Nothing Then Exit Sub

        Dim TagA As String
        Dim drv As metadataRow = Nothing
        TagA = ""
        Try

            ' The description box is cleared first so no stale text stays if a later step throws;
            ' any failure is swallowed, leaving the boxes filled as far as the code got.
            TextBox1.Text = ""

            drv = DirectCast(GroupedComboBox1.SelectedItem, ItemData).metadataRow_data

            ' Base 10 shows the stored tag number as is, and base 16 shows the hexadecimal form
            ' returned by Dec2Hex.
            Select Case tag_base
                Case 10
                    TextBox2.Text = drv.Tag
                Case 16
                    TextBox2.Text = Dec2Hex(CInt(drv.Tag))
                Case Else
                    TextBox2.Text = drv.Tag
            End Select

            TagA = drv.TagType
            TextBox3.Text = TagA
            TextBox1.Text = drv.TagDescription
        Catch ex As Exception

        End Try

    End Sub

    Private Sub NewExifTag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Decimal until a radio button changes it.
        tag_base = 10
        ' The value editor goes into the "Value:" row, in the column of the tag list, at the
        ' editors' own height.
        editLocation = New Point(GroupedComboBox1.Left, Label3.Top - 3)
        editSize = New Size(GroupedComboBox1.Width, 30)

        ' Fills the list once when the form opens; the search box reloads it later.
        LoadTagsFromDB()


    End Sub

    Private Sub LoadTagsFromDB()

        'naètu typy tagù z databáze
        Dim Text_Tagname As String = ""
        Dim seznam_item As ItemData
        Dim LastUsedCount As Integer = 0

        ' An ArrayList so recently used tags can be inserted at the front while the other tags
        ' keep table order.
        Dim seznam_itemy As New ArrayList
        seznam_item = Nothing

        Dim m As metadataRow

        Try
            ' Member names are set before DataSource so the binding uses them.
            GroupedComboBox1.ValueMember = "MetaHodnota"
            GroupedComboBox1.DisplayMember = "Text"
            GroupedComboBox1.GroupMember = "GroupName"

            Cursor.Current = Cursors.AppStarting

            For Each objRow As DataRow In funkce.MDXML.GetMetadataDatatable.Select(AktualniFiltr)
                m = DirectCast(objRow, metadataRow)

                ' IndexOf returns -1 when the type is not in the excluded list.
                If Array.IndexOf(NezobrazujTagy, m.TagType) < 0 Then
                    Text_Tagname = String.Format("{0}.{1}", m.TagClass, m.TagName)

                    ' History entries match on the "class.name" text, which is the same text OK
                    ' stores. Each match is inserted at index 0 under one shared group, so later
                    ' table rows come first; for example, rows A then B, both in the history, list
                    ' as B, A.
                    If My.Settings.NewTagHistory.Contains(Text_Tagname) Then
                        'Vytvoøím item a dám jej na zaèátek  - nahoru
                        seznam_item = New ItemData(Text_Tagname, m.TagType, "   --- Last used ---")
                        seznam_item.metadataRow_data = m

                        seznam_itemy.Insert(0, seznam_item)
                        LastUsedCount += 1
                    Else
                        seznam_item = New ItemData(Text_Tagname, m.TagType, m.groupname)
                        seznam_item.metadataRow_data = m

                        'pøidám item mezi skupiny na základì groupname
                        seznam_itemy.Add(seznam_item)
                    End If

                    seznam_item = Nothing

                End If
            Next

            ' Reassigning the source on each search replaces the whole list.
            GroupedComboBox1.DataSource = seznam_itemy


            ' Message 58 is used as a format string, with the item count in place {0}.
            StatusBarPanel1.Text = String.Format(MDXML.Get_MessagesByID(58, ""), GroupedComboBox1.Items.Count)

        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try

        ' Restored after the Try because the Catch does not rethrow, so the busy cursor also ends
        ' on failure.
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Sets the flag to True with no checks, so the first test in the OK handler always passes;
    ''' only GetNewValue can clear it.
    ''' </summary>
    Private Sub SetValidation()
        spravne_zadani = True
    End Sub

    Private Sub GlassButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton1.Click
        Dim metadataRow As metadataRow = Nothing
        Dim seznam_item As ItemData = Nothing       'item ze seznamu v comboboxs

        SetValidation()
        If Not spravne_zadani Then Exit Sub

        Dim item As Object
        item = GroupedComboBox1.SelectedItem
        If item Is Nothing Then Exit Sub

        Try

            seznam_item = DirectCast(GroupedComboBox1.SelectedItem, ItemData)
            metadataRow = seznam_item.metadataRow_data

            NewTag = BindSelectedTag(seznam_item)
            ' The value is read using the row's class, because XMP and other classes convert the
            ' editor value differently.
            NewTag.ValueNew = GetNewValue(metadataRow.TagClass)
            ' A failed read has cleared the flag, so the dialog stays open with the error in the
            ' status bar and nothing is saved to the history.
            If Not spravne_zadani Then Exit Sub

            ' Appended at the end, so index 0 holds the oldest entry.
            My.Settings.NewTagHistory.Add(seznam_item.Text)

            ' Only one entry is dropped per click; for example, with MaxRecentItems at 10, an
            ' eleventh entry removes the oldest one.
            If My.Settings.NewTagHistory.Count > My.Settings.MaxRecentItems Then
                My.Settings.NewTagHistory.RemoveAt(0)
            End If

            My.Settings.Save()


            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            StatusBarPanel1.Text = ex.Message
        End Try

    End Sub

    Private Sub GlassButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlassButton2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts the current editor's value into the form stored in ValueNew, choosing by tag class
    ''' first and edit mode second.
    ''' </summary>
    Private Function GetNewValue(ByVal TagClass As String) As Object

        Dim tmp_date As Date

        Try
            ' The class is trimmed and uppercased, so " xmp " also counts as XMP; XMP values keep
            ' dates as text.
            If TagClass.Trim.ToUpper = "XMP" Then
                'uložím jako string

                Select Case MyControlsNewTag.EditMode
                    Case OvladaciPrvky.EditovaciMod.DatumEdit
                        tmp_date = DirectCast(MyControlsNewTag.EditControl, edit_date).Value
                        ' Four-digit year, two-digit month and two-digit day joined by hyphens.
                        Return (tmp_date.ToString("yyyy-MM-dd"))

                    Case OvladaciPrvky.EditovaciMod.TextEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)

                    Case OvladaciPrvky.EditovaciMod.LongEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)

                    Case OvladaciPrvky.EditovaciMod.ShortEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)


                    Case OvladaciPrvky.EditovaciMod.RationalEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_rational).Value)

                    Case OvladaciPrvky.EditovaciMod.GPSedit
                        ' GPS values go through GetGPSDouble for XMP but through GetGPSObject for
                        ' other classes.
                        Return (EXIFeditor.Metadata.GetGPSDouble(DirectCast(MyControlsNewTag.EditControl, edit_GPS).Value))

                    Case OvladaciPrvky.EditovaciMod.ByteEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_byte).Value)

                    Case OvladaciPrvky.EditovaciMod.CommentEdit
                        Return (EXIFeditor.Metadata.GetCommentArray(DirectCast(MyControlsNewTag.EditControl, edit_tb).Value))

                    Case OvladaciPrvky.EditovaciMod.ComboboxSelect
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)
                End Select
            Else

                ' Non-XMP classes keep the editor's own value types; Long and Short modes have no
                ' case here and fall through to Nothing.
                Select Case MyControlsNewTag.EditMode
                    Case OvladaciPrvky.EditovaciMod.DatumEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_date).Value)

                    Case OvladaciPrvky.EditovaciMod.TextEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)

                    Case OvladaciPrvky.EditovaciMod.RationalEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_rational).Value)

                    Case OvladaciPrvky.EditovaciMod.GPSedit
                        Return (EXIFeditor.Metadata.GetGPSObject(DirectCast(MyControlsNewTag.EditControl, edit_GPS).Value))

                    Case OvladaciPrvky.EditovaciMod.ByteEdit
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_byte).Value)

                    Case OvladaciPrvky.EditovaciMod.CommentEdit
                        Return (EXIFeditor.Metadata.GetCommentArray(DirectCast(MyControlsNewTag.EditControl, edit_tb).Value))

                    Case OvladaciPrvky.EditovaciMod.ComboboxSelect
                        Return (DirectCast(MyControlsNewTag.EditControl, edit_tb).Value)
                End Select

            End If

        Catch ex As Exception
            ' The message is shown and the flag cleared so the OK handler stops.
            StatusBarPanel1.Text = ex.Message
            spravne_zadani = False
        End Try

        ' Reached for an edit mode with no case, or after an error.
        Return Nothing
    End Function

    Private Sub SearchBox1_Hledej(ByVal SearchString As String) Handles SearchBox1.Hledej

        ' When stav_prazdny is set, the filter is cleared and every tag returns.
        If SearchBox1.stav_prazdny Then
            AktualniFiltr = ""
        Else
            ' For example, searching for GPS gives TagName LIKE '*GPS*', which matches names
            ' containing it anywhere.
            AktualniFiltr = String.Format("TagName LIKE '*{0}*'", EscapeLikeValue(SearchString))
        End If

        LoadTagsFromDB()

    End Sub

    ''' <summary>
    ''' Makes user text literal inside a single-quoted DataTable LIKE pattern: wildcards and
    ''' brackets are enclosed in brackets and a quote is doubled. For example, a*b'c becomes
    ''' a[*]b''c, and Nothing gives an empty string.
    ''' </summary>
    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function


End Class
