' Names a two-level, integer-keyed dictionary of ExifTagDescriptor values TagDictionary for use in
' this file.
Imports TagDictionary = System.Collections.Generic.Dictionary(Of Integer, System.Collections.Generic.Dictionary(Of Integer, PhotoTagsSynonyms.ExifTagDescriptor))

Class ExifImport
End Class
