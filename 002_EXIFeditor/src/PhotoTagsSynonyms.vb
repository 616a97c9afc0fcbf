Namespace Global.PhotoTagsSynonyms

    ''' <summary>
    ''' Named only by the TagDictionary alias in ExifImport.vb; nothing uses its members.
    ''' </summary>
    Public Class ExifTagDescriptor
    End Class

End Namespace
