Namespace Global

    ''' <summary>
    ''' The tags of one photo as rows for grids (CopyMetadata) and for the console copy command.
    ''' </summary>
    Public Class ExifData
        Inherits DataSet

        ''' <summary>
        ''' The DataSet holds only this one table, so callers can reach it as Tables(0) or by the
        ''' name "ExifTags".
        ''' </summary>
        Public Sub New()
            MyBase.New("ExifData")
            Tables.Add(New ExifTagsDataTable)
        End Sub

        ''' <summary>
        ''' ID is the tag number as text and name is TagClass.TagName.
        ''' </summary>
        Public Class ExifTagsDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("ExifTags")
                Dim col As DataColumn
                ' Only selected has a default: a new row starts unchecked, while the five text
                ' columns stay DBNull until the caller fills them.
                col = New DataColumn("selected", GetType(Boolean))
                col.DefaultValue = False
                Columns.Add(col)
                Columns.Add("filename", GetType(String))
                ' ID is a String column, so sorting a grid on it orders tag numbers as text, e.g.
                ' "10" before "9".
                Columns.Add("ID", GetType(String))
                Columns.Add("name", GetType(String))
                Columns.Add("value", GetType(String))
                Columns.Add("type", GetType(String))
            End Sub

            ''' <summary>
            ''' Makes NewRow, and every other way the table creates a row, produce an ExifTagsRow,
            ''' so a row of this table can be cast to the typed class.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New ExifTagsRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                ' DataTable.Select builds its result array with this type, so the array it returns
                ' can be cast to ExifTagsRow().
                Return GetType(ExifTagsRow)
            End Function
        End Class

        Public Class ExifTagsRow
            Inherits DataRow

            ''' <summary>
            ''' Friend keeps row creation inside this assembly, where it goes through
            ''' NewRowFromBuilder.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property selected As Boolean
                Get
                    ' A row made by NewRow already holds False here because of the column default,
                    ' so CBool has a value to convert.
                    Return CBool(Me("selected"))
                End Get
                Set(ByVal value As Boolean)
                    Me("selected") = value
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

            Public Property ID As String
                Get
                    Return CStr(Me("ID"))
                End Get
                Set(ByVal value As String)
                    Me("ID") = value
                End Set
            End Property

            Public Property name As String
                Get
                    Return CStr(Me("name"))
                End Get
                Set(ByVal value As String)
                    Me("name") = value
                End Set
            End Property

            Public Property value As String
                Get
                    Return CStr(Me("value"))
                End Get
                Set(ByVal value As String)
                    Me("value") = value
                End Set
            End Property

            Public Property type As String
                Get
                    Return CStr(Me("type"))
                End Get
                Set(ByVal value As String)
                    Me("type") = value
                End Set
            End Property
        End Class
    End Class

End Namespace
