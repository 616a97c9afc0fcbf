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
                Return Type.GetType(String.Format("{0}, {1}", typeName, assemblyName))
        End Select

    End Function

End Class
