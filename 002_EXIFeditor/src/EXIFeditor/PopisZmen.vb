Namespace EXIFeditor
    ''' <summary>
    ''' Holds one recorded change as a tag, its display name, a type string and the value before and
    ''' after. Every field is set only by the constructor and exposed read-only, so an instance
    ''' never changes after it is created.
    ''' </summary>
    <Serializable()> _
    Public Class PopisZmen
        Private iTag As String
        Private iNazev As String
        Private iType As String
        ''' <summary>
        ''' Old and new values are typed Object, so serializing an instance through the Serializable
        ''' attribute works only when the stored values are serializable themselves.
        ''' </summary>
        Private iStaraHodnota As Object
        Private iNovaHodnota As Object
        Private AF As String
        ''' <summary>
        ''' Returns the same field as Nazev, not a separate text.
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                Return iNazev
            End Get
        End Property
        ''' <summary>
        ''' Arguments are stored as given with no checks, so any of them may be Nothing and is
        ''' handed back unchanged by the properties.
        ''' </summary>
        Public Sub New(ByVal Tag As String, ByVal Nazev As String, ByVal Type As String, ByVal StaraHodnota As Object, ByVal NovaHodnota As Object, ByVal AdvancedFeature As String)
            iTag = Tag
            iType = Type
            iNazev = Nazev
            iStaraHodnota = StaraHodnota
            iNovaHodnota = NovaHodnota
            AF = AdvancedFeature
        End Sub

        Public ReadOnly Property Tag() As String
            Get
                Return iTag
            End Get
        End Property
        Public ReadOnly Property Nazev() As String
            Get
                Return iNazev
            End Get
        End Property
        Public ReadOnly Property Type() As String
            Get
                Return iType
            End Get
        End Property
        Public ReadOnly Property StaraHodnota() As Object
            Get
                Return iStaraHodnota
            End Get
        End Property
        Public ReadOnly Property NovaHodnota() As Object
            Get
                Return iNovaHodnota
            End Get
        End Property
        ''' <summary>
        ''' Exposes the extra string passed in as AdvancedFeature; PopisZmen_v2 has no such member.
        ''' </summary>
        Public ReadOnly Property AdvancedFeature() As String
            Get
                Return AF
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape as PopisZmen without the AdvancedFeature field. Neither class inherits from the
    ''' other, so code written for one type does not accept an instance of the other.
    ''' </summary>
    <Serializable()> _
    Public Class PopisZmen_v2
        Private iTag As String
        Private iNazev As String
        Private iType As String
        Private iStaraHodnota As Object
        Private iNovaHodnota As Object
        ''' <summary>
        ''' Like PopisZmen.Text, this returns the stored name.
        ''' </summary>
        Public ReadOnly Property Text() As String
            Get
                Return iNazev
            End Get
        End Property
        Public Sub New(ByVal Tag As String, ByVal Nazev As String, ByVal Type As String, ByVal StaraHodnota As Object, ByVal NovaHodnota As Object)
            iTag = Tag
            iType = Type
            iNazev = Nazev
            iStaraHodnota = StaraHodnota
            iNovaHodnota = NovaHodnota
        End Sub

        Public ReadOnly Property Tag() As String
            Get
                Return iTag
            End Get
        End Property
        Public ReadOnly Property Nazev() As String
            Get
                Return iNazev
            End Get
        End Property
        Public ReadOnly Property Type() As String
            Get
                Return iType
            End Get
        End Property
        Public ReadOnly Property StaraHodnota() As Object
            Get
                Return iStaraHodnota
            End Get
        End Property
        Public ReadOnly Property NovaHodnota() As Object
            Get
                Return iNovaHodnota
            End Get
        End Property

    End Class
End Namespace
