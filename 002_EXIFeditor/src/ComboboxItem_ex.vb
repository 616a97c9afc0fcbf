''' <summary>
''' List view item that shows Text while carrying a separate Hodnota value, so a selected item
''' yields both its label and its value.
''' </summary>
Public Class ComboboxItem_ex
    Inherits ListViewItem
    Public Sub New(ByVal Text As String, ByVal hodnota As String)
        m_hodnota = hodnota
        m_text = Text
        Me.Text = Text
    End Sub


    Private m_hodnota As String

    Public Property Hodnota() As String
        Get
            Return m_hodnota
        End Get
        Set(ByVal value As String)
            m_hodnota = value
        End Set
    End Property

    Private m_text As String


End Class
