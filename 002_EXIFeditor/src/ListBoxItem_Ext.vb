''' <summary>
''' Carries the same copied metadata row fields as ItemData, but as a ListViewItem, so it can be
''' added straight to a list view. The inherited Text becomes the row's class and name and is what
''' the list shows.
''' </summary>
Public Class ListBoxItem_ext
    Inherits ListViewItem


    Private m_mdr As EXIFeditor.Metadata.MD_row
    Private m_tag As String
    Private m_hodnota As Object
    Private m_typ As String
    Private m_desc As String
    Private m_groupname As String

    ''' <summary>
    ''' CInt runs on every read of the stored tag string, so a non-numeric tag throws at this point.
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

    Public Property GroupName() As String
        Get
            Return m_groupname
        End Get
        Set(ByVal value As String)
            m_groupname = value
        End Set
    End Property

    Public Sub New(ByVal MDR As EXIFeditor.Metadata.MD_row)
        MyBase.New()
        m_mdr = MDR
        m_tag = MDR.Tag
        m_hodnota = MDR.Value
        m_typ = MDR.Type
        m_desc = MDR.Description
        ' Text is the inherited ListViewItem caption, for example "Exif.Model" for class "Exif"
        ' and name "Model".
        Me.Text = MDR.TagClass & "." & MDR.Name
        Me.GroupName = MDR.GroupName
        m_groupname = MDR.GroupName
    End Sub

End Class
