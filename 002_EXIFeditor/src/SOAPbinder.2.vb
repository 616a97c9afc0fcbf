Imports System.Runtime.Serialization

Public Class SOAPbinder
    Inherits SerializationBinder


    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim parts() As String = typeName.Split(".")
        Dim assyName As String = assemblyName.Split(",")(0).Trim
        Dim finalTypeName = parts(parts.Length - 1)

        Select Case assyName
            Case "EXIFeditor"
                Return Type.GetType("EXIFeditor.EXIFeditor.PopisZmen_v2")
            Case "MetaEditor"
                Return Type.GetType("EXIFeditor.EXIFeditor.PopisZmen")
            Case Else
                ' A change list holds only the list, its records and their values (text, dates,
                ' numbers and arrays of them); any other type stops the reading.
                Dim t As Type = Type.GetType(String.Format("{0}, {1}", typeName, assemblyName))
                Dim value As Type = If(t IsNot Nothing AndAlso t.IsArray, t.GetElementType, t)
                If t Is GetType(ArrayList) OrElse (value IsNot Nothing AndAlso (value.IsPrimitive OrElse value Is GetType(String) OrElse
                    value Is GetType(Date) OrElse value Is GetType(Decimal) OrElse value Is GetType(Object))) Then Return t
                Throw New SerializationException(String.Format("Not a change list type: {0}", t))
        End Select

    End Function

End Class
