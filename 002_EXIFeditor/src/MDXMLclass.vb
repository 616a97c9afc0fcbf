Imports System.IO

Namespace Global

    ''' <summary>
    ''' The program's own data: the known tags (metadata), the labels of enumerated tag values
    ''' (metadata_index), the tags that can be printed as text (metadata_printable), the time zones
    ''' and the UI messages. LoadData reads them from data\MDXML.xml beside the program.
    ''' </summary>
    Public Class MDXMLclass
        Inherits DataSet

        ''' <summary>
        ''' These fields keep the typed tables the DataSet holds, so the getters below return the
        ''' same instances that ReadXml fills.
        ''' </summary>
        Private tableMetadata As metadataDataTable
        Private tableMetadataIndex As metadata_indexDataTable
        Private tableMetadataPrintable As metadata_printableDataTable
        Private tableTimezones As timezonesDataTable
        Private tableMessages As messagesDataTable

        Public Sub New()
            MyBase.New("MDXMLclass")
            tableMetadata = New metadataDataTable
            tableMetadataIndex = New metadata_indexDataTable
            tableMetadataPrintable = New metadata_printableDataTable
            tableTimezones = New timezonesDataTable
            tableMessages = New messagesDataTable
            ' ReadXml matches XML elements to tables by these table names ("metadata",
            ' "metadata_index" and so on), not by the order they are added in.
            Tables.Add(tableMetadata)
            Tables.Add(tableMetadataIndex)
            Tables.Add(tableMetadataPrintable)
            Tables.Add(tableTimezones)
            Tables.Add(tableMessages)
        End Sub

        ''' <summary>
        ''' Reads data\MDXML.xml from the folder of this assembly (MetaEditor.exe), so the console
        ''' tool finds it there too.
        ''' </summary>
        Public Sub LoadData()
            ' Assembly.Location is the full path of the file holding this class, so the data file
            ' is looked for in a data folder beside it; ReadXml throws if the file or folder is
            ' missing.
            Dim folder As String = Path.GetDirectoryName(GetType(MDXMLclass).Assembly.Location)
            ' IgnoreSchema reads into the columns defined here and drops data that does not fit
            ' them. No table has a primary key, so a second call appends every row again instead
            ' of merging.
            ReadXml(Path.Combine(folder, "data", "MDXML.xml"), XmlReadMode.IgnoreSchema)
        End Sub

        Public Function GetMetadataDatatable() As metadataDataTable
            ' The live table, not a copy: a change such as a row's selected mark is seen by every
            ' other user of this instance.
            Return tableMetadata
        End Function

        Public Function Get_Metadata_Printable_Datatable() As metadata_printableDataTable
            Return tableMetadataPrintable
        End Function

        ''' <summary>
        ''' Returns DefaultText when no message has this ID. Metadata creates instances without
        ''' LoadData only for their log texts, so the messages are read on first use.
        ''' </summary>
        Public Function Get_MessagesByID(ByVal ID As Integer, Optional ByVal DefaultText As String = "") As String
            ' The first call on an instance that was never loaded reads the whole file, all five
            ' tables, not only the messages.
            If tableMessages.Rows.Count = 0 Then LoadData()
            ' ID is an Integer, so the filter is plain text such as "ID=12" with no quoting.
            Dim rows() As DataRow = tableMessages.Select("ID=" & ID)
            If rows.Length = 0 Then Return DefaultText
            ' When several rows share the ID, the first row Select returns is used.
            Return CType(rows(0), messagesRow).Text
        End Function

        Public Function Get_Metadata_DataByID(ByVal ID As Integer) As metadataRow()
            ' Select creates its array with the table's row type (see GetRowType), which is why
            ' this array cast to metadataRow() succeeds; an unknown ID gives an empty array.
            Return CType(tableMetadata.Select("ID=" & ID), metadataRow())
        End Function

        ''' <summary>
        ''' TagName without the class, e.g. "Image.DateTime".
        ''' </summary>
        Public Function Get_Metadata_DataByTagName(ByVal TagName As String) As metadataRow()
            ' Single quotes are doubled for the filter syntax, so a name containing an apostrophe
            ' still matches instead of breaking the expression.
            Return CType(tableMetadata.Select("TagName='" & TagName.Replace("'", "''") & "'"), metadataRow())
        End Function

        ''' <summary>
        ''' The labels of one tag in file order. The data file lists them by value from 0 without
        ''' gaps, so the position in the array is the value.
        ''' </summary>
        Public Function Get_Metadata_index_ByID(ByVal ID As Integer) As metadata_indexRow()
            Return CType(tableMetadataIndex.Select("ID=" & ID), metadata_indexRow())
        End Function

        Public Function Get_Timezones_GetDataByID(ByVal ID As Integer) As timezonesRow()
            ' An unknown ID gives an empty array, so check Length before taking the first row.
            Return CType(tableTimezones.Select("ID=" & ID), timezonesRow())
        End Function

        ''' <summary>
        ''' The TagType of the tag with this Tag number, for change lists saved by older versions.
        ''' Nothing when the tag is unknown.
        ''' </summary>
        Public Function ConvertFromOldType(ByVal OldTag As String) As String
            ' Tag is a String column, so the match is textual and the old value must be written
            ' exactly as stored.
            Dim rows() As DataRow = tableMetadata.Select("Tag='" & OldTag.Replace("'", "''") & "'")
            If rows.Length = 0 Then Return Nothing
            Return CType(rows(0), metadataRow).TagType
        End Function

        Public Function isTagDate(ByVal TagID As Integer) As Boolean
            Dim rows() As metadataRow = Get_Metadata_DataByID(TagID)
            ' AndAlso stops before rows(0) when the ID is unknown, and such a tag counts as not a
            ' date.
            Return rows.Length > 0 AndAlso rows(0).TagType = "Date"
        End Function

        Private Shared Function AttributeColumn(ByVal Name As String, ByVal Type As Type) As DataColumn
            ' MappingType.Attribute makes ReadXml take each column from an attribute of the row
            ' element, e.g. <timezones ID="1" .../>, not from child elements.
            Return New DataColumn(Name, Type, Nothing, MappingType.Attribute)
        End Function

        Public Class metadataDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("metadata")
                Columns.Add(AttributeColumn("ID", GetType(Integer)))
                ' These names must match the attribute names in the data file exactly, since
                ' ReadXml maps by name and IgnoreSchema drops any unknown attribute.
                For Each name As String In New String() {"Tag", "TagClass", "TagName", "TagIFD", "TagType", "TagTypeFormat", "TagDescription", "TagQueryJPG", "TagQueryTIFF", "TagQueryPNG", "groupname", "EditControl"}
                    Columns.Add(AttributeColumn(name, GetType(String)))
                Next
                ' selected is a UI mark only; the data file does not hold it.
                Dim col As DataColumn = AttributeColumn("selected", GetType(Boolean))
                ' The default applies to rows created by code; the selected getter also guards
                ' against DBNull.
                col.DefaultValue = False
                Columns.Add(col)
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New metadataRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                ' Select and the other row-array methods create their arrays with this type;
                ' without the override the CType to metadataRow() in the lookups above would fail.
                Return GetType(metadataRow)
            End Function
        End Class

        ''' <summary>
        ''' Attributes left out of the data file read as "", and selected as False.
        ''' </summary>
        Public Class metadataRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property ID As Integer
                Get
                    ' CInt has no fallback: a row without an ID attribute throws here, unlike the
                    ' ToString text getters below.
                    Return CInt(Me("ID"))
                End Get
            End Property

            ''' <summary>
            ''' EXIF: the tag number in decimal. IPTC: "2:dataset". XMP and PNG text: the item name.
            ''' </summary>
            Public ReadOnly Property Tag As String
                Get
                    ' Tag stays text because its form depends on the kind of tag, so it is never
                    ' parsed to a number here.
                    Return Me("Tag").ToString
                End Get
            End Property

            Public ReadOnly Property TagClass As String
                Get
                    Return Me("TagClass").ToString
                End Get
            End Property

            Public ReadOnly Property TagName As String
                Get
                    Return Me("TagName").ToString
                End Get
            End Property

            Public ReadOnly Property TagIFD As String
                Get
                    Return Me("TagIFD").ToString
                End Get
            End Property

            Public ReadOnly Property TagType As String
                Get
                    Return Me("TagType").ToString
                End Get
            End Property

            Public ReadOnly Property TagTypeFormat As String
                Get
                    Return Me("TagTypeFormat").ToString
                End Get
            End Property

            Public ReadOnly Property TagDescription As String
                Get
                    Return Me("TagDescription").ToString
                End Get
            End Property

            Public ReadOnly Property TagQueryJPG As String
                Get
                    Return Me("TagQueryJPG").ToString
                End Get
            End Property

            Public ReadOnly Property TagQueryTIFF As String
                Get
                    Return Me("TagQueryTIFF").ToString
                End Get
            End Property

            Public ReadOnly Property TagQueryPNG As String
                Get
                    Return Me("TagQueryPNG").ToString
                End Get
            End Property

            Public ReadOnly Property groupname As String
                Get
                    Return Me("groupname").ToString
                End Get
            End Property

            Public ReadOnly Property EditControl As String
                Get
                    Return Me("EditControl").ToString
                End Get
            End Property

            Public Property selected As Boolean
                Get
                    ' IsNull is checked first because CBool cannot convert DBNull; a row whose
                    ' selected was never set reads as False.
                    Return Not IsNull("selected") AndAlso CBool(Me("selected"))
                End Get
                Set(ByVal value As Boolean)
                    Me("selected") = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' ID is the metadata ID of the tag, Hodnota the value and Label its text.
        ''' </summary>
        Public Class metadata_indexDataTable
            Inherits DataTable

            ''' <summary>
            ''' One row for each label of a tag, so the same ID appears on several rows of this
            ''' table.
            ''' </summary>
            Public Sub New()
                MyBase.New("metadata_index")
                Columns.Add(AttributeColumn("ID", GetType(Integer)))
                Columns.Add(AttributeColumn("Hodnota", GetType(String)))
                Columns.Add(AttributeColumn("Label", GetType(String)))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                ' Every row this table creates, including those ReadXml loads, is a
                ' metadata_indexRow, which the typed lookup casts to.
                Return New metadata_indexRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(metadata_indexRow)
            End Function
        End Class

        Public Class metadata_indexRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property Hodnota As String
                Get
                    Return CStr(Me("Hodnota"))
                End Get
            End Property

            Public ReadOnly Property Label As String
                Get
                    Return CStr(Me("Label"))
                End Get
            End Property
        End Class

        ''' <summary>
        ''' ID is the metadata ID of the tag and TagFullName is TagClass.TagName.
        ''' </summary>
        Public Class metadata_printableDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("metadata_printable")
                ' One row per printable tag; ID ties it to the metadata row with the same ID.
                Columns.Add(AttributeColumn("ID", GetType(Integer)))
                Columns.Add(AttributeColumn("TagFullName", GetType(String)))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New metadata_printableRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(metadata_printableRow)
            End Function
        End Class

        Public Class metadata_printableRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property ID As Integer
                Get
                    Return CInt(Me("ID"))
                End Get
            End Property

            Public ReadOnly Property TagFullName As String
                Get
                    Return CStr(Me("TagFullName"))
                End Get
            End Property
        End Class

        ''' <summary>
        ''' TimeOffset is the offset from UTC in hours, Time_zone the text shown for it.
        ''' </summary>
        Public Class timezonesDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("timezones")
                Columns.Add(AttributeColumn("ID", GetType(Integer)))
                ' Decimal holds fractional offsets such as 5.5 or -3.5 hours exactly.
                Columns.Add(AttributeColumn("TimeOffset", GetType(Decimal)))
                Columns.Add(AttributeColumn("Time_zone", GetType(String)))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                ' Rows of this table are timezonesRow, so Get_Timezones_GetDataByID can cast the
                ' array Select returns.
                Return New timezonesRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(timezonesRow)
            End Function
        End Class

        Public Class timezonesRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property ID As Integer
                Get
                    Return CInt(Me("ID"))
                End Get
            End Property

            Public ReadOnly Property TimeOffset As Decimal
                Get
                    ' The offset keeps its sign, e.g. -5 for five hours behind UTC.
                    Return CDec(Me("TimeOffset"))
                End Get
            End Property

            Public ReadOnly Property Time_zone As String
                Get
                    Return CStr(Me("Time_zone"))
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Message texts by ID, read through Get_MessagesByID, which falls back to the caller's
        ''' default text when an ID is absent.
        ''' </summary>
        Public Class messagesDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("messages")
                Columns.Add(AttributeColumn("ID", GetType(Integer)))
                Columns.Add(AttributeColumn("Text", GetType(String)))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                ' Needed for CType(rows(0), messagesRow) in Get_MessagesByID: without it the rows
                ' would be plain DataRow and that cast would fail.
                Return New messagesRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(messagesRow)
            End Function
        End Class

        Public Class messagesRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public ReadOnly Property Text As String
                Get
                    Return CStr(Me("Text"))
                End Get
            End Property
        End Class
    End Class

End Namespace
