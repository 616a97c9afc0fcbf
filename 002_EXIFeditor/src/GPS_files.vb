Namespace Global

    ''' <summary>
    ''' The photos of the geotagger grid with their position, thumbnail and status.
    ''' </summary>
    Public Class GPS_files
        Inherits DataSet

        ''' <summary>
        ''' One table, named "files", in a DataSet named "GPS_files", which is the root element name
        ''' if the DataSet is written as XML.
        ''' </summary>
        Public Sub New()
            MyBase.New("GPS_files")
            Tables.Add(New filesDataTable)
        End Sub

        ''' <summary>
        ''' status_img and obrazek are PNG/JPEG bytes shown as images; photoinfo holds the
        ''' geotagger's PhotoInfo of the row.
        ''' </summary>
        Public Class filesDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("files")
                Dim col As DataColumn
                col = New DataColumn("ID", GetType(Integer))
                ' AutoIncrement with the default seed 0 and step 1: the first row made gets ID 0,
                ' the next 1, and so on, so the caller never sets it.
                col.AutoIncrement = True
                Columns.Add(col)
                ' Apart from ID, every column stays DBNull until the caller sets it.
                Columns.Add("filename", GetType(String))
                Columns.Add("datum", GetType(Date))
                ' Indexes 3 and 4: geotagger's DataGridView2_CellMouseEnter picks its popups by column index.
                Columns.Add("obrazek", GetType(Byte()))
                Columns.Add("status_img", GetType(Byte()))
                ' The coordinates and the altitude are kept as text, exactly as the caller formats
                ' them; this table does no number conversion on them.
                Columns.Add("latitude", GetType(String))
                Columns.Add("longitude", GetType(String))
                Columns.Add("altitude", GetType(String))
                Columns.Add("log", GetType(String))
                ' geonames_ID is an Integer and geonames_distance a Decimal; their typed getters
                ' below fail on rows where they were never filled.
                Columns.Add("geonames_ID", GetType(Integer))
                Columns.Add("geonames_country", GetType(String))
                Columns.Add("geonames_AdminName1", GetType(String))
                Columns.Add("geonames_nearest_city", GetType(String))
                Columns.Add("geonames_distance", GetType(Decimal))
                ' An Object column accepts any value, here the row's PhotoInfo, stored without
                ' conversion.
                Columns.Add("photoinfo", GetType(Object))
            End Sub

            ''' <summary>
            ''' Gives NewRow a filesRow, so rows of this table can be cast to the typed class.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New filesRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                ' Select builds its result array with this type, so the array can be cast to
                ' filesRow().
                Return GetType(filesRow)
            End Function
        End Class

        Public Class filesRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ID As Integer
                Get
                    ' AutoIncrement sets ID as soon as the row is made, so this CInt always has a
                    ' value on rows of this table.
                    Return CInt(Me("ID"))
                End Get
                Set(ByVal value As Integer)
                    Me("ID") = value
                End Set
            End Property

            Public Property status_img As Byte()
                Get
                    ' A cell never set holds DBNull, which CType cannot turn into Byte(); the
                    ' getter then throws InvalidCastException, so check IsNull("status_img")
                    ' first.
                    Return CType(Me("status_img"), Byte())
                End Get
                Set(ByVal value As Byte())
                    Me("status_img") = value
                End Set
            End Property

            Public Property obrazek As Byte()
                Get
                    Return CType(Me("obrazek"), Byte())
                End Get
                Set(ByVal value As Byte())
                    Me("obrazek") = value
                End Set
            End Property

            Public Property filename As String
                Get
                    Return CStr(Me("filename"))
                End Get
                Set(ByVal value As String)
                    Me("filename") = value
                End Set
            End Property

            Public Property datum As Date
                Get
                    ' CDate also throws on a DBNull cell, so datum must be set before it is read
                    ' through this property.
                    Return CDate(Me("datum"))
                End Get
                Set(ByVal value As Date)
                    Me("datum") = value
                End Set
            End Property

            Public Property latitude As String
                Get
                    Return CStr(Me("latitude"))
                End Get
                Set(ByVal value As String)
                    Me("latitude") = value
                End Set
            End Property

            Public Property longitude As String
                Get
                    Return CStr(Me("longitude"))
                End Get
                Set(ByVal value As String)
                    Me("longitude") = value
                End Set
            End Property

            Public Property altitude As String
                Get
                    Return CStr(Me("altitude"))
                End Get
                Set(ByVal value As String)
                    Me("altitude") = value
                End Set
            End Property

            Public Property log As String
                Get
                    Return CStr(Me("log"))
                End Get
                Set(ByVal value As String)
                    Me("log") = value
                End Set
            End Property

            Public Property geonames_ID As Integer
                Get
                    ' Same rule: CInt throws on DBNull, so a row whose place lookup has not been
                    ' stored yet must not be read through this getter.
                    Return CInt(Me("geonames_ID"))
                End Get
                Set(ByVal value As Integer)
                    Me("geonames_ID") = value
                End Set
            End Property

            Public Property geonames_country As String
                Get
                    Return CStr(Me("geonames_country"))
                End Get
                Set(ByVal value As String)
                    Me("geonames_country") = value
                End Set
            End Property

            Public Property geonames_AdminName1 As String
                Get
                    Return CStr(Me("geonames_AdminName1"))
                End Get
                Set(ByVal value As String)
                    Me("geonames_AdminName1") = value
                End Set
            End Property

            Public Property geonames_nearest_city As String
                Get
                    Return CStr(Me("geonames_nearest_city"))
                End Get
                Set(ByVal value As String)
                    Me("geonames_nearest_city") = value
                End Set
            End Property

            Public Property geonames_distance As Decimal
                Get
                    ' CDec reads the Decimal as stored; a DBNull cell throws here as well.
                    Return CDec(Me("geonames_distance"))
                End Get
                Set(ByVal value As Decimal)
                    Me("geonames_distance") = value
                End Set
            End Property

            Public Property photoinfo As Object
                Get
                    ' Returns the cell as it is, so an unset photoinfo comes back as DBNull.Value,
                    ' not Nothing; test for that before casting.
                    Return Me("photoinfo")
                End Get
                Set(ByVal value As Object)
                    Me("photoinfo") = value
                End Set
            End Property
        End Class
    End Class

End Namespace
