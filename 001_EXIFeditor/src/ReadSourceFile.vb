Imports System.Xml
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO


Public Class ReadSourceFile
    ''' <summary>
    ''' Items whose Type attribute is one of these are skipped by GetXML.
    ''' </summary>
    Private XMLLoadExceptTypes As String() = {"Byte", "Undefined"}
    ''' <summary>
    ''' Items whose Name attribute is one of these are skipped by GetXML, whatever their type.
    ''' </summary>
    Private XMLLoadExceptTagNames As String() = {"Image.ExifTag", "Photo.InteroperabilityTag", "Image.GPSTag"}

    Private SourceFile As String = ""
    ''' <summary>
    ''' Set by GetXML and then read by GetNodeByFilename, so GetNodeByFilename only works after
    ''' GetXML has loaded the document.
    ''' </summary>
    Private xdoc As XmlDocument = Nothing

    Public Sub New(ByVal FileName As String)
        SourceFile = FileName
    End Sub

    Public Function isExists() As Boolean
        Return IO.File.Exists(SourceFile)
    End Function

    ''' <summary>
    ''' Picks the reader by extension, case-insensitively, so ".XML" works too; any other extension
    ''' returns an empty list.
    ''' </summary>
    Public Function GetModificationList() As ArrayList
        Dim Filelist As New ArrayList
        Select Case IO.Path.GetExtension(SourceFile).ToLower
            Case ".soap"
                Filelist = GetSoap()
            Case ".xml"
                Filelist = GetXML()
        End Select
        Return Filelist
    End Function


    Public Function GetSoap() As ArrayList
        Dim Filelist As New ArrayList
        Dim formatter As SoapFormatter
        Dim fs As Stream = Nothing
        formatter = New SoapFormatter
        ' The binder decides which types the formatter may create while reading the stream.
        formatter.Binder = New ChangeListBinder

        Try
            fs = New FileStream(SourceFile, FileMode.Open)
            ' A missing file, a failed deserialization or a failed cast is swallowed, and the
            ' empty list from above is returned.
            Filelist = CType(formatter.Deserialize(fs), ArrayList)
        Catch ex As Exception

        Finally
            If Not fs Is Nothing Then fs.Close()
        End Try
        Return Filelist
    End Function

    Public Function GetXML() As ArrayList
        Dim Filelist As New ArrayList
        Dim Zmena As PopisZmen
        Dim xNode As XmlNode = Nothing
        Dim selectedFN As String = ""
        Dim photoCount As Integer = 1
        Dim selectedNumber As Integer = 0
        Try
            xdoc = New XmlDocument
            ' With no resolver, no external resource referenced by the document is fetched while
            ' loading.
            xdoc.XmlResolver = Nothing
            xdoc.Load(SourceFile)
            xNode = xdoc.SelectSingleNode("MetaEditor")
            ' More than one child of MetaEditor means the user must choose which photo's metadata
            ' to read.
            If xNode.ChildNodes.Count > 1 Then
                Console.WriteLine("Multiple file source detected. Select metadata source to read data from:")
                For Each _xnode As XmlNode In xNode.ChildNodes
                    selectedFN = _xnode.Attributes("filename").Value
                    Console.WriteLine(vbTab & photoCount & "." & vbTab & Path.GetFileName(selectedFN))
                    photoCount += 1
                Next
                Do
                    Console.Write(String.Format("Enter number [1..{0}]: ", xNode.ChildNodes.Count))
                    Dim answer As String = Console.ReadLine()
                    ' End of input ends the prompt by throwing, which the handler below turns into
                    ' an empty result.
                    If answer Is Nothing Then Throw New EndOfStreamException()
                    If Not Integer.TryParse(answer.Trim(), selectedNumber) Then selectedNumber = 0
                Loop While Not (selectedNumber > 0 And selectedNumber < photoCount)
                selectedFN = xNode.ChildNodes(selectedNumber - 1).Attributes("filename").Value
            Else
                ' With no children, ChildNodes(0) is Nothing, and the error is caught below as a
                ' failed read.
                selectedFN = xNode.ChildNodes(0).Attributes("filename").Value
            End If
            Console.WriteLine("Selected file: " & Path.GetFileName(selectedFN) & ", loading data...")
            ' The lookup matches by filename, so if two children share a filename, the first one
            ' is used even when a later one was chosen.
            xNode = GetNodeByFilename(selectedFN)
            If Not xNode Is Nothing Then
                For Each _xnode As XmlNode In xNode.ChildNodes
                    ' Both lists are always checked, and a node missing the Type or Name attribute
                    ' raises an error that aborts the whole load.
                    If Array.IndexOf(XMLLoadExceptTypes, _xnode.Attributes("Type").Value) < 0 And _
                        Array.IndexOf(XMLLoadExceptTagNames, _xnode.Attributes("Name").Value) < 0 Then

                        ' The name is built as Class.Name, and the value text is converted by
                        ' GetNewValue according to the Type attribute.
                        Zmena = New PopisZmen(_xnode.Attributes("ID").Value, _
                                              _xnode.Attributes("Class").Value & "." & _xnode.Attributes("Name").Value, _
                                              _xnode.Attributes("Type").Value, _
                                              Nothing, _
                                              GetNewValue(_xnode.Attributes("Value").Value, _xnode.Attributes("Type").Value), _
                                              Nothing)
                        Filelist.Add(Zmena)

                    End If
                Next
            End If
            Console.WriteLine(String.Format("Loading done, total {0} modifications was loaded, applying to photo(s)...", Filelist.Count))
        Catch ex As Exception
            Console.WriteLine("Error reading source file: " & ex.Message)
            ' Any failure discards the entries already collected, so callers get either a full
            ' list or an empty one.
            Filelist.Clear()
        End Try
        Return Filelist
    End Function

    Private Function GetNodeByFilename(ByVal fn As String) As XmlNode
        Dim _chnode As XmlNode = Nothing
        Dim xnode As XmlNode = Nothing
        xnode = xdoc.SelectSingleNode("MetaEditor")
        Try
            For Each _chnode In xnode.ChildNodes
                ' A child without a filename attribute throws, which ends the search and returns
                ' Nothing.
                If _chnode.Attributes("filename").Value = fn Then
                    Return _chnode
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing when the conversion for a known type fails, and the raw text for any type
    ''' not listed.
    ''' </summary>
    Private Function GetNewValue(ByVal TagHodnota As String, ByVal TagType As String) As Object
        Dim o As Object = Nothing
        Try
            Select Case TagType
                Case Metadata.T_Date
                    ' The date must be exactly in "yyyy:MM:dd HH:mm:ss" form, with colons between
                    ' the date parts, or parsing fails and Nothing is returned.
                    o = Date.ParseExact(TagHodnota, "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                Case Metadata.T_Time
                    ' CDate parses with the current culture, unlike the invariant parse used for
                    ' dates.
                    o = CDate(TagHodnota)
                Case Metadata.T_Rational, Metadata.T_SRational
                    o = Metadata.GetRationalFromString(TagHodnota)
                Case Metadata.T_GPSRational
                    o = Metadata.GetGPSObject(TagHodnota)
                Case Metadata.T_Comment
                    o = Metadata.GetCommentArray(TagHodnota)
                Case Else
                    o = TagHodnota
            End Select
        Catch ex As Exception

        End Try
        Return o
    End Function


End Class

''' <summary>Binds only the types a saved change list holds (SOAPbinder.ChangeListType).</summary>
Friend Class ChangeListBinder
    Inherits Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        ' Builds the name as "typeName, assemblyName" so Type.GetType can look in the named
        ' assembly, then hands the result to SOAPbinder.ChangeListType.
        Return SOAPbinder.ChangeListType(Type.GetType(String.Format("{0}, {1}", typeName, assemblyName)))
    End Function
End Class
