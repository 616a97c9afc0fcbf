''' <summary>
''' Two serializable change records, each holding tag, name, type, old value and new value, set once
''' by the constructor and read through properties; PopisZmen also carries an AdvancedFeature
''' string. When a saved list is read, SOAPbinder maps types from the MetaEditor assembly to
''' PopisZmen and those from EXIFeditor to PopisZmen_v2.
''' </summary>
<Serializable()>
Public Class PopisZmen
    ''' <summary>
    ''' The serializer stores these private fields by name, so renaming one breaks reading of lists
    ''' saved before.
    ''' </summary>
    Private iTag As String
    Private iNazev As String
    Private iType As String
    ''' <summary>
    ''' Outside the two record types, a saved list yields only types that SOAPbinder.ChangeListType
    ''' admits, such as primitives, String, Date and Decimal or arrays of them.
    ''' </summary>
    Private iStaraHodnota As Object
    Private iNovaHodnota As Object

    ''' <summary>
    ''' Returns the name, the same value as Nazev.
    ''' </summary>
    ReadOnly Property Text As String
        Get
            Return iNazev
        End Get
    End Property

    Public Sub New(Tag As String, Nazev As String, Type As String, StaraHodnota As Object, NovaHodnota As Object, AdvancedFeature As String)
        iTag = Tag
        iType = Type
        iNazev = Nazev
        iStaraHodnota = StaraHodnota
        iNovaHodnota = NovaHodnota
        AF = AdvancedFeature
    End Sub

    ReadOnly Property Tag As String
        Get
            Return iTag
        End Get
    End Property
    ReadOnly Property Nazev As String
        Get
            Return iNazev
        End Get
    End Property
    ReadOnly Property Type As String
        Get
            Return iType
        End Get
    End Property
    ReadOnly Property StaraHodnota As Object
        Get
            Return iStaraHodnota
        End Get
    End Property
    ReadOnly Property NovaHodnota As Object
        Get
            Return iNovaHodnota
        End Get
    End Property
    ''' <summary>
    ''' Set only by the constructor; PopisZmen_v2 has no such field.
    ''' </summary>
    Private AF As String
    ReadOnly Property AdvancedFeature As String
        Get
            Return AF
        End Get
    End Property
End Class

''' <summary>
''' Same fields and properties as PopisZmen, without AdvancedFeature.
''' </summary>
<Serializable()>
Public Class PopisZmen_v2
    Private iTag As String
    Private iNazev As String
    Private iType As String
    Private iStaraHodnota As Object
    Private iNovaHodnota As Object

    ReadOnly Property Text As String
        Get
            Return iNazev
        End Get
    End Property

    Public Sub New(Tag As String, Nazev As String, Type As String, StaraHodnota As Object, NovaHodnota As Object)
        iTag = Tag
        iType = Type
        iNazev = Nazev
        iStaraHodnota = StaraHodnota
        iNovaHodnota = NovaHodnota
    End Sub

    ReadOnly Property Tag As String
        Get
            Return iTag
        End Get
    End Property
    ReadOnly Property Nazev As String
        Get
            Return iNazev
        End Get
    End Property
    ReadOnly Property Type As String
        Get
            Return iType
        End Get
    End Property
    ReadOnly Property StaraHodnota As Object
        Get
            Return iStaraHodnota
        End Get
    End Property
    ReadOnly Property NovaHodnota As Object
        Get
            Return iNovaHodnota
        End Get
    End Property
End Class
