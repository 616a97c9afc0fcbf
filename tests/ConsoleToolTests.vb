Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization.Formatters.Soap
Imports EXIFeditor

''' <summary>The console tool (001): its command line and the change lists it reads.</summary>
Public Class ConsoleToolTests

    ''' <summary>
    ''' Wraps the given strings in the read-only collection that Arguments takes, so each test can
    ''' write a command line as plain strings. Calling it with no strings gives an empty collection.
    ''' </summary>
    Private Shared Function Parse(ParamArray args As String()) As Arguments
        Return New Arguments(New ReadOnlyCollection(Of String)(args))
    End Function

    <Fact>
    Public Sub EachCommandIsParsedWithItsValue()
        ' Values come back upper-cased, so "changes.soap" gives "CHANGES.SOAP". -PATH fills Path
        ' and is not taken as the command, which leaves SOAP as the only command here.
        Dim a = Parse("-PATH=c:\photos", "-SOAP=changes.soap")
        Assert.Equal(Arguments.CommandsEnum.SOAP, a.Prikaz)
        Assert.Equal("CHANGES.SOAP", a.PrikazValue)
        Assert.Equal("C:\PHOTOS", a.Path)
        Assert.False(a.InvalidSyntax)
        ' Command names match whatever their case, so "-gpx=track.gpx" still gives GPX.
        Assert.Equal(Arguments.CommandsEnum.GPX, Parse("-gpx=track.gpx").Prikaz)
        Assert.Equal(Arguments.CommandsEnum.CLEAN, Parse("-CLEAN").Prikaz)
        Assert.Equal(Arguments.CommandsEnum.LIST, Parse("-LIST").Prikaz)
        Dim c = Parse("-COPYTO=d:\out")
        Assert.Equal(Arguments.CommandsEnum.COPYTO, c.Prikaz)
        Assert.Equal("D:\OUT", c.PrikazValue)
    End Sub

    <Fact>
    Public Sub SwitchesAreParsedWithTheirValues()
        ' -CLEAN is the command and the other seven arguments are switches, which is why the list
        ' holds 7 entries. "-SUB" is stored under SUBDIR and "-TIFFCOMP" under TIFFCMP.
        Dim a = Parse("-CLEAN", "-SUB", "-TIMEZONE=+2", "-FORCE", "-TESTRUN", "-VERBOSE", "-TIFFCOMP=lzw", "-EXCLUDE=1;2")
        Dim s = a.SwitchesList
        Assert.Equal(7, s.Count)
        Assert.True(s.ContainsKey(Arguments.SwitchesEnum.SUBDIR))
        ' A switch given without "=value" is stored with a null value, so its presence must be
        ' tested with ContainsKey rather than by reading the value.
        Assert.Null(s(Arguments.SwitchesEnum.SUBDIR))
        Assert.Equal("+2", s(Arguments.SwitchesEnum.TIMEZONE))
        ' Switch values are upper-cased like command values: "lzw" becomes "LZW", while "+2" and
        ' "1;2" hold no letters to change.
        Assert.Equal("LZW", s(Arguments.SwitchesEnum.TIFFCMP))
        Assert.Equal("1;2", s(Arguments.SwitchesEnum.EXCLUDE))
        ' And is not short-circuiting, so all three lookups run, and the assertion passes only
        ' when all three keys are present.
        Assert.True(s.ContainsKey(Arguments.SwitchesEnum.FORCE) And s.ContainsKey(Arguments.SwitchesEnum.TESTRUN) And s.ContainsKey(Arguments.SwitchesEnum.VERBOSE))
    End Sub

    <Fact>
    Public Sub RepeatedOrUnknownSwitchIsInvalidSyntax()
        ' The first TIMEZONE value ("1") is kept, and the repeated switch only marks the syntax as
        ' invalid.
        Dim a = Parse("-GPX=a.gpx", "-TIMEZONE=1", "-TIMEZONE=5")
        Assert.Equal("1", a.SwitchesList(Arguments.SwitchesEnum.TIMEZONE))
        Assert.True(a.InvalidSyntax)
        ' "-SUBDIR" is rejected even though the key is named SUBDIR, because only "-SUB" maps to
        ' that key.
        Assert.True(Parse("-GPX=a.gpx", "-SUBDIR").InvalidSyntax)
    End Sub

    <Fact>
    Public Sub NoCommandIsInvalidSyntax()
        ' A path and a switch with no command make invalid syntax, and so does an empty command
        ' line.
        Assert.True(Parse("-PATH=c:\photos", "-SUB").InvalidSyntax)
        Assert.True(Parse().InvalidSyntax)
    End Sub

    <Fact>
    Public Sub SoapChangeListIsReadBack()
        ' Two PopisZmen entries, the second carrying AdvancedFeature text, are written as a
        ' SOAP-serialized ArrayList, the form in which the reader expects a change list.
        Dim list As New ArrayList From {
            New PopisZmen("271", "EXIF.Image.Make", "String", "Old", "Contoso", Nothing),
            New PopisZmen("315", "EXIF.Image.Artist", "String", Nothing, "Jan", "<<$SAA;""Jan""")}
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".soap")
        Using fs As New FileStream(fn, FileMode.Create)
            Call New SoapFormatter().Serialize(fs, list)
        End Using
        ' Entries come back in the order they were written, so index 1 holds the Artist entry.
        Dim back = New ReadSourceFile(fn).GetModificationList()
        Assert.Equal(2, back.Count)
        Dim z = DirectCast(back(1), PopisZmen)
        Assert.Equal("EXIF.Image.Artist", z.Nazev)
        Assert.Equal("Jan", z.NovaHodnota)
        Assert.Equal("<<$SAA;""Jan""", z.AdvancedFeature)
        Assert.Equal("Contoso", DirectCast(back(0), PopisZmen).NovaHodnota)
        ' a file holding other types than a change list's is not read
        Using fs As New FileStream(fn, FileMode.Create)
            Call New SoapFormatter().Serialize(fs, New ArrayList From {New Drawing.Point(1, 2)})
        End Using
        Assert.Empty(New ReadSourceFile(fn).GetModificationList())
    End Sub

    <Fact>
    Public Sub XmlExportOfTheMainProgramIsRead()
        ' The root element name and the version attribute come from Settings, so the file passes
        ' the reader's check of both.
        Dim s = DataTests.Settings
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".xml")
        ' laid out as File > Export writes it (Form1.4.vb Export2XML, ZapsatXMLJednohoSouboru)
        Using w As New Xml.XmlTextWriter(fn, Text.Encoding.UTF8)
            w.Formatting = Xml.Formatting.Indented
            w.Indentation = 4
            w.WriteStartDocument()
            w.WriteComment("Exported EXIF data of " & fn & " by MetaEditor")
            w.WriteStartElement(s("XML_export_root_title"))
            w.WriteAttributeString("version", s("XML_export_version"))
            w.WriteStartElement("file")
            w.WriteAttributeString("filename", Path.Combine(Path.GetTempPath, "a.jpg"))
            ' Each array holds ID, Class, Name, Type and Value, in the order the attributes are
            ' written.
            For Each t In {({"271", "EXIF", "Image.Make", "String", "Contoso"}), ({"315", "EXIF", "Image.Artist", "String", "Jan"})}
                w.WriteStartElement("Tag")
                w.WriteAttributeString("ID", t(0))
                w.WriteAttributeString("Class", t(1))
                w.WriteAttributeString("Name", t(2))
                w.WriteAttributeString("Type", t(3))
                w.WriteAttributeString("Value", t(4))
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
        ' as -SOAP=<file>.xml reads it. Under Mono the values stop at GetNewValue (it reads Metadata's
        ' type names, and Metadata does not load), so what shows here is the export's file found and selected.
        Dim out = Console.Out, log As New StringWriter
        Console.SetOut(log)
        Try
            Call New ReadSourceFile(fn).GetModificationList()
        Finally
            Console.SetOut(out)
        End Try
        ' Only the file's name appears in the message, not its full temp path.
        Assert.Contains("Selected file: a.jpg, loading data...", log.ToString)
    End Sub
End Class
