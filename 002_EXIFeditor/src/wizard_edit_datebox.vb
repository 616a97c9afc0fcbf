''' <summary>
''' Wizard row for one date tag: tick the tag and pick its new date and time.
''' </summary>
Public Class wizard_edit_datebox

    Private mTagID As Integer

    Public Sub New(ByVal TagID As Integer, ByVal MDXML As MDXMLclass)
        ' This call is required by the designer.
        InitializeComponent()

        mTagID = TagID
        Try
            CheckBox1.Text = MDXML.Get_Metadata_DataByID(TagID)(0).TagName
        Catch ex As Exception
            CheckBox1.Text = CStr(TagID)
        End Try
    End Sub

    Public ReadOnly Property TagID As Integer
        Get
            Return mTagID
        End Get
    End Property

    Public ReadOnly Property Selected As Boolean
        Get
            Return CheckBox1.Checked
        End Get
    End Property

    Public ReadOnly Property Value As Date
        Get
            Return DateTimePicker1.Value
        End Get
    End Property

End Class
