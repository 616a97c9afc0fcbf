''' <summary>
''' Wizard row for one text tag: tick the tag and type its new value.
''' </summary>
Public Class wizard_edit_textbox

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

    Public ReadOnly Property Value As String
        Get
            Return TextBox1.Text
        End Get
    End Property

End Class
