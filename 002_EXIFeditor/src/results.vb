Namespace Global

    ''' <summary>
    ''' One row per processed photo in the result grids of the wizards.
    ''' </summary>
    Public Class results
        Inherits DataSet

        Public Sub New()
            ' The data set and its only table share the name "results"; the table is added here,
            ' so Tables("results") is usable as soon as the object exists.
            MyBase.New("results")
            Tables.Add(New resultsDataTable)
        End Sub

        ''' <summary>
        ''' icon holds PNG bytes shown as an image.
        ''' </summary>
        Public Class resultsDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("results")
                Dim col As DataColumn
                col = New DataColumn("ID", GetType(Integer))
                ' With the default seed 0 and step 1, rows added without an ID are numbered 0, 1,
                ' 2 and so on.
                col.AutoIncrement = True
                Columns.Add(col)
                Columns.Add("filename_fullpath", GetType(String))
                Columns.Add("icon", GetType(Byte()))
                Columns.Add("filename", GetType(String))
                Columns.Add("status", GetType(String))
                Columns.Add("result", GetType(String))
            End Sub

            ''' <summary>
            ''' Together with GetRowType this makes NewRow and the table's rows produce resultsRow,
            ''' so callers can cast any row of this table to it.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New resultsRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(resultsRow)
            End Function
        End Class

        Public Class resultsRow
            Inherits DataRow

            ''' <summary>
            ''' Friend, so rows are made only through the table, which passes the builder.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property ID As Integer
                Get
                    ' Each getter casts the stored field, so reading a column still holding
                    ' DBNull, such as filename on a fresh row, throws instead of returning a
                    ' default.
                    Return CInt(Me("ID"))
                End Get
                Set(ByVal value As Integer)
                    ' Setting ID by hand replaces the auto-increment value of that row.
                    Me("ID") = value
                End Set
            End Property

            Public Property filename_fullpath As String
                Get
                    Return CStr(Me("filename_fullpath"))
                End Get
                Set(ByVal value As String)
                    Me("filename_fullpath") = value
                End Set
            End Property

            Public Property icon As Byte()
                Get
                    Return CType(Me("icon"), Byte())
                End Get
                Set(ByVal value As Byte())
                    Me("icon") = value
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

            Public Property status As String
                Get
                    Return CStr(Me("status"))
                End Get
                Set(ByVal value As String)
                    Me("status") = value
                End Set
            End Property

            Public Property result As String
                Get
                    Return CStr(Me("result"))
                End Get
                Set(ByVal value As String)
                    Me("result") = value
                End Set
            End Property
        End Class
    End Class

End Namespace
