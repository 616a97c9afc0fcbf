''' <summary>
''' Wraps one metadata row for display by copying its tag, value, type, description, group name and
''' a combined text into fields when built, then serving them through properties. A second
''' constructor builds a plain text, value and group item with no row behind it. Value, text, group,
''' the row itself and a separate metadataRow_data can be changed later. Tag, type and description
''' are read-only and are filled only by the row constructor. Assigning METAROW later does not
''' refresh the copied fields.
''' </summary>
Public Class ItemData
    Private m_mdr As EXIFeditor.Metadata.MD_row
    Private m_tag As String
    Private m_hodnota As Object
    Private m_typ As String
    Private m_desc As String
    Private m_text As String
    Private m_groupname As String

    ''' <summary>
    ''' The tag is kept as a string and converted with CInt on each read, so a non-numeric tag
    ''' throws here rather than when the item is built.
    ''' </summary>
    Public ReadOnly Property MetaTag() As Integer
        Get
            Return CInt(m_tag)
        End Get
    End Property

    Public Property MetaHodnota() As Object
        Get
            Return m_hodnota
        End Get
        Set(ByVal value As Object)
            m_hodnota = value
        End Set
    End Property

    Public ReadOnly Property Metatyp() As String
        Get
            Return m_typ
        End Get
    End Property

    Public ReadOnly Property MetaDescription() As String
        Get
            Return m_desc
        End Get
    End Property

    Public Property METAROW() As EXIFeditor.Metadata.MD_row
        Get
            Return m_mdr
        End Get
        Set(ByVal value As EXIFeditor.Metadata.MD_row)
            m_mdr = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
        End Set
    End Property

    Public Property GroupName() As String
        Get
            Return m_groupname
        End Get
        Set(ByVal value As String)
            m_groupname = value
        End Set
    End Property

    Private m_metadataRow_data As MDXMLclass.metadataRow

    Public Property metadataRow_data() As MDXMLclass.metadataRow
        Get
            Return m_metadataRow_data
        End Get
        Set(ByVal value As MDXMLclass.metadataRow)
            m_metadataRow_data = value
        End Set
    End Property


    ''' <summary>
    ''' Only text, value and group are set here. Tag, type, description and row stay unset, so the
    ''' row-based properties have nothing to return.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal hodnota As String, ByVal GroupName As String)
        m_text = Text
        m_hodnota = hodnota
        m_groupname = GroupName
    End Sub

    Public Sub New(ByVal MDR As EXIFeditor.Metadata.MD_row)
        m_mdr = MDR
        m_tag = MDR.Tag
        m_hodnota = MDR.Value
        m_typ = MDR.Type
        m_desc = MDR.Description
        ' Text joins tag class and name with a dot, for example class "Exif" and name "Model" give
        ' "Exif.Model".
        m_text = MDR.TagClass & "." & MDR.Name
        m_groupname = MDR.GroupName
    End Sub
End Class
