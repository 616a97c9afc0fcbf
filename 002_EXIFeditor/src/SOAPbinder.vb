''' <summary>
''' Chooses the type to create while reading a saved change list. Any type from the EXIFeditor
''' assembly becomes PopisZmen_v2, and any type from MetaEditor becomes PopisZmen. Every other type
''' is resolved by name and admitted only if ChangeListType accepts it.
''' </summary>
Public Class SOAPbinder
    Inherits System.Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type

        Dim myTypeName() As String = typeName.Split(".")
        ' Only the simple assembly name before the first comma is compared, so version and culture
        ' are ignored.
        Dim myAssemblyName As String = assemblyName.Split(",")(0).Trim
        Dim myNewTypeName As String = myTypeName(myTypeName.Length - 1)

        Select Case myAssemblyName

            Case "EXIFeditor"
                Return System.Type.GetType("EXIFeditor.PopisZmen_v2")

            Case "MetaEditor"
                Return System.Type.GetType("EXIFeditor.PopisZmen")

            Case Else
                Return ChangeListType(System.Type.GetType(String.Format("{0}, {1}", typeName, assemblyName)))

        End Select

    End Function

    ''' <summary>
    ''' A change list holds only the list, its records and their values (text, dates, numbers and
    ''' arrays of them); any other type stops the reading.
    ''' </summary>
    Public Shared Function ChangeListType(t As Type) As Type
        ' Arrays are judged by their element type, so String() passes; a name that does not
        ' resolve leaves Nothing and throws.
        Dim value As Type = If(t IsNot Nothing AndAlso t.IsArray, t.GetElementType, t)
        If t Is GetType(ArrayList) OrElse t Is GetType(PopisZmen) OrElse (value IsNot Nothing AndAlso (value.IsPrimitive OrElse
            value Is GetType(String) OrElse value Is GetType(Date) OrElse value Is GetType(Decimal) OrElse value Is GetType(Object))) Then Return t
        Throw New System.Runtime.Serialization.SerializationException(String.Format("Not a change list type: {0}", t))
    End Function

End Class
