Public Class SOAPbinder
    Inherits System.Runtime.Serialization.SerializationBinder

    ''' <summary>
    ''' Lets saved change records load. Any type from the "EXIFeditor" assembly binds to
    ''' PopisZmen_v2, and any from "MetaEditor" binds to PopisZmen.
    ''' </summary>
    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type

        Dim myTypeName() As String = typeName.Split(".")
        ' Only the simple assembly name is compared, so version and culture do not matter.
        Dim myAssemblyName As String = assemblyName.Split(",")(0).Trim
        Dim myNewTypeName As String = myTypeName(myTypeName.Length - 1)

        Select Case myAssemblyName

            Case "EXIFeditor"
                Return System.Type.GetType("EXIFeditor.PopisZmen_v2")

            Case "MetaEditor"
                Return System.Type.GetType("EXIFeditor.PopisZmen")

            Case Else
                Return System.Type.GetType(String.Format("{0}, {1}", typeName, assemblyName))

        End Select

    End Function

End Class
