Namespace Global

    ''' <summary>
    ''' The photos of a folder prepared for upload to Flickr.
    ''' </summary>
    Public Class flickr
        Inherits DataSet

        ''' <summary>
        ''' The set and its single table are both named "flickr", so the table can be found as
        ''' Tables("flickr") or Tables(0).
        ''' </summary>
        Public Sub New()
            MyBase.New("flickr")
            Tables.Add(New flickrDataTable)
        End Sub

        ''' <summary>
        ''' The status columns hold PNG bytes shown as images; gps is "latitude|longitude" or "".
        ''' The text columns start as "", because the upload reads them whether or not they were
        ''' filled.
        ''' </summary>
        Public Class flickrDataTable
            Inherits DataTable

            ''' <summary>
            ''' Columns are added in this order: the two status images, selected, filename, sizeKB,
            ''' the three texts, the three photo flags and gps. A new row holds each column's
            ''' DefaultValue; upload_status, gps_status, filename and sizeKB have none, so they hold
            ''' DBNull until set.
            ''' </summary>
            Public Sub New()
                MyBase.New("flickr")
                Dim col As DataColumn
                Columns.Add("upload_status", GetType(Byte()))
                Columns.Add("gps_status", GetType(Byte()))
                ' The Boolean columns default to False, so their typed getters can read a freshly
                ' added row without meeting DBNull.
                col = New DataColumn("selected", GetType(Boolean))
                col.DefaultValue = False
                Columns.Add(col)
                Columns.Add("filename", GetType(String))
                Columns.Add("sizeKB", GetType(Double))
                col = New DataColumn("title", GetType(String))
                col.DefaultValue = ""
                Columns.Add(col)
                col = New DataColumn("description", GetType(String))
                col.DefaultValue = ""
                Columns.Add(col)
                col = New DataColumn("tags", GetType(String))
                col.DefaultValue = ""
                Columns.Add(col)
                col = New DataColumn("familyphoto", GetType(Boolean))
                col.DefaultValue = False
                Columns.Add(col)
                col = New DataColumn("friendphoto", GetType(Boolean))
                col.DefaultValue = False
                Columns.Add(col)
                col = New DataColumn("publicphoto", GetType(Boolean))
                col.DefaultValue = False
                Columns.Add(col)
                col = New DataColumn("gps", GetType(String))
                col.DefaultValue = ""
                Columns.Add(col)
            End Sub

            ''' <summary>
            ''' Every row the table creates, NewRow included, is a flickrRow, so callers can cast
            ''' any row of this table to flickrRow and use its typed properties.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New flickrRow(builder)
            End Function

            ''' <summary>
            ''' Reports the same row class that NewRowFromBuilder builds; the two overrides have to
            ''' name the same type.
            ''' </summary>
            Protected Overrides Function GetRowType() As Type
                Return GetType(flickrRow)
            End Function
        End Class

        Public Class flickrRow
            Inherits DataRow

            ''' <summary>
            ''' Rows come only from the table, through the DataRowBuilder it passes in.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Each property reads and writes the column with its own name, so a column renamed in
            ''' the table constructor must be renamed here too.
            ''' </summary>
            Public Property upload_status As Byte()
                Get
                    ' A row whose status was never set holds DBNull, and the cast to Byte() then
                    ' throws InvalidCastException, so the status columns must be set before they
                    ' are read.
                    Return CType(Me("upload_status"), Byte())
                End Get
                Set(ByVal value As Byte())
                    Me("upload_status") = value
                End Set
            End Property

            Public Property gps_status As Byte()
                Get
                    Return CType(Me("gps_status"), Byte())
                End Get
                Set(ByVal value As Byte())
                    Me("gps_status") = value
                End Set
            End Property

            Public Property selected As Boolean
                Get
                    ' Reads False on a new row, from the column default.
                    Return CBool(Me("selected"))
                End Get
                Set(ByVal value As Boolean)
                    Me("selected") = value
                End Set
            End Property

            Public Property filename As String
                Get
                    ' filename has no default, so CStr throws on the DBNull of a new row until a
                    ' filename is stored.
                    Return CStr(Me("filename"))
                End Get
                Set(ByVal value As String)
                    Me("filename") = value
                End Set
            End Property

            Public Property sizeKB As Double
                Get
                    ' Like filename, sizeKB must be set before it is read, since CDbl cannot
                    ' convert DBNull.
                    Return CDbl(Me("sizeKB"))
                End Get
                Set(ByVal value As Double)
                    Me("sizeKB") = value
                End Set
            End Property

            Public Property title As String
                Get
                    ' Returns "" for a row whose title was never set, from the column default,
                    ' rather than throwing.
                    Return CStr(Me("title"))
                End Get
                Set(ByVal value As String)
                    Me("title") = value
                End Set
            End Property

            Public Property description As String
                Get
                    Return CStr(Me("description"))
                End Get
                Set(ByVal value As String)
                    Me("description") = value
                End Set
            End Property

            Public Property tags As String
                Get
                    Return CStr(Me("tags"))
                End Get
                Set(ByVal value As String)
                    Me("tags") = value
                End Set
            End Property

            Public Property familyphoto As Boolean
                Get
                    ' The three flags are stored independently; setting one does not change the
                    ' other two.
                    Return CBool(Me("familyphoto"))
                End Get
                Set(ByVal value As Boolean)
                    Me("familyphoto") = value
                End Set
            End Property

            Public Property friendphoto As Boolean
                Get
                    Return CBool(Me("friendphoto"))
                End Get
                Set(ByVal value As Boolean)
                    Me("friendphoto") = value
                End Set
            End Property

            Public Property publicphoto As Boolean
                Get
                    Return CBool(Me("publicphoto"))
                End Get
                Set(ByVal value As Boolean)
                    Me("publicphoto") = value
                End Set
            End Property

            Public Property gps As String
                Get
                    Return CStr(Me("gps"))
                End Get
                Set(ByVal value As String)
                    ' The text is stored as given; the "latitude|longitude" form is not checked
                    ' here.
                    Me("gps") = value
                End Set
            End Property
        End Class
    End Class

End Namespace
