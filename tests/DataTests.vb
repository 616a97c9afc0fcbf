Imports System.Runtime.Serialization.Formatters.Soap
Imports EXIFeditor

''' <summary>The tag database (data\MDXML.xml) as the editor loads it and its callers read it.</summary>
Public Class DataTests

    ''' <summary>Loads the data as Form1_Load does, into the MDXML that funkce and the forms use.</summary>
    Friend Shared Function Loaded() As MDXMLclass
        funkce.MDXML = New MDXMLclass
        funkce.MDXML.LoadData()
        Return funkce.MDXML
    End Function

    ''' <summary>MetaEditor's My.Settings (mecmd has an EXIFeditor.My.MySettings too).</summary>
    Friend Shared ReadOnly Property Settings As Configuration.ApplicationSettingsBase =
        GetType(funkce).Assembly.GetType("EXIFeditor.My.MySettings").GetProperty("Default").GetValue(Nothing)

    <Fact>
    Public Sub MessageByIdFillsTheFileInfoAndAMissingIdGivesTheFallback()
        Dim md = Loaded()
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".png")
        Using bmp As New Drawing.Bitmap(3, 2)
            bmp.Save(fn, Drawing.Imaging.ImageFormat.Png)
        End Using
        Assert.StartsWith("3 x 2 pixels, ", funkce.GetFileInfo(fn))  ' message 61
        Assert.Equal("fallback", md.Get_MessagesByID(99999, "fallback"))
        ' Metadata makes its own MDXMLclass without LoadData, for its log texts
        Assert.Equal("Reading the metadata...", New MDXMLclass().Get_MessagesByID(67))
    End Sub

    <Fact>
    Public Sub TagIsFoundByNameAndByIdAndBoundForEditing()
        Dim md = Loaded()
        Dim byName = md.Get_Metadata_DataByTagName("Image.DateTime")(0)  ' MEwizard's date shift
        Assert.Same(byName, md.Get_Metadata_DataByID(byName.ID)(0))       ' MEwizard.GetPopisZmen, GPanoProperties
        Dim r = funkce.BindSelectedTag(byName)
        Assert.Equal("306", r.Tag)
        Assert.Equal("EXIF", r.TagClass)
        Assert.Equal("Image.DateTime", r.Name)
        Assert.Equal("Date", r.Type)
        Assert.Equal("yyyy:MM:dd HH:mm:ss", r.TypeFormat)
        Assert.Equal("date", r.EditControl)
        Assert.True(md.isTagDate(byName.ID))
        Assert.False(md.isTagDate(md.Get_Metadata_DataByTagName("Image.Orientation")(0).ID))
        Assert.Empty(md.Get_Metadata_DataByTagName("Image.NoSuchTag"))
    End Sub

    ''' <summary>Each tag of the data file, picked in the new-tag dialog, gets the editor its EditControl names (the main window makes it the same way).</summary>
    <Fact>
    Public Sub EveryTagGetsAnEditorWhenPicked()
        Loaded()
        Using t As New NewExifTag
            t.Show()
            Dim without As New List(Of String)
            For i = t.GroupedComboBox1.Items.Count - 1 To 0 Step -1  ' each pick changes the selection
                Try
                    t.GroupedComboBox1.SelectedIndex = i
                Catch ex As TypeLoadException  ' the rational and GPS editors take their value through Metadata, which needs WPF: not under Mono
                    Continue For
                End Try
                If Not t.Controls.Cast(Of Windows.Forms.Control).Any(Function(c) TypeOf c Is edit_tb OrElse TypeOf c Is edit_date OrElse TypeOf c Is edit_rational OrElse TypeOf c Is edit_GPS OrElse TypeOf c Is edit_byte) Then without.Add(t.GroupedComboBox1.Text)
            Next
            Assert.Empty(without)
        End Using
        ' a numerator beyond a rational's range leaves the value as it was
        Using r As New edit_rational
            r.TextBox2.Text = "1"
            r.TextBox1.Text = "3000000000"
            Assert.Equal(0UL, r.Value)
        End Using
        ' a stored value the editor cannot take (a negative rational) is reported, with no editor left half-built
        Using p As New Windows.Forms.Panel
            Dim row As New Metadata.MD_row With {.EditControl = "rational", .Value = -1L}
            Assert.Throws(Of OverflowException)(Function() New OvladaciPrvky().CreateSetEditControlNew(p, row, Nothing, Drawing.Point.Empty, New Drawing.Size(100, 30), False))
            Assert.Empty(p.Controls)
        End Using
    End Sub

    ''' <summary>Metadata.GetStringValue shows indexy(CInt(value)).Label: the position is the value.</summary>
    <Fact>
    Public Sub IndexLabelsSitAtThePositionOfTheirValue()
        Dim md = Loaded()
        Dim orientation = md.Get_Metadata_index_ByID(md.Get_Metadata_DataByTagName("Image.Orientation")(0).ID)
        Assert.Equal("Right-top (rotated 90° CW)", orientation(6).Label)
        Dim ids = md.Tables("metadata_index").Rows.Cast(Of DataRow).Select(Function(x) CInt(x("ID"))).Distinct.ToList
        Assert.NotEmpty(ids)
        For Each id In ids
            Dim rows = md.Get_Metadata_index_ByID(id)
            For i = 0 To rows.Length - 1
                Assert.Equal(CStr(i), rows(i).Hodnota)
            Next
        Next
    End Sub

    <Fact>
    Public Sub GpxTimeZoneOffsetComesFromTheChosenZone()
        Loaded()
        Dim s = Settings
        Dim custom = s("geotagger_gpx_timezone_custom"), id = s("geotagger_gpx_timezoneID")
        Try
            s("geotagger_gpx_timezone_custom") = True
            s("geotagger_gpx_timezoneID") = 11
            Assert.Equal(-3.5D, funkce.GetTimezoneOffset())
            Assert.Equal("(GMT-03:30) Newfoundland", funkce.GetTimezoneString())
            Assert.Equal(11, funkce.GetTimezoneID())
            s("geotagger_gpx_timezone_custom") = False
            Assert.Equal(-1, funkce.GetTimezoneID())
            Assert.Equal(CDec(TimeZone.CurrentTimeZone.GetUtcOffset(#7/1/2020#).TotalHours), funkce.GetTimezoneOffset(#7/1/2020#))
        Finally
            s("geotagger_gpx_timezone_custom") = custom
            s("geotagger_gpx_timezoneID") = id
        End Try
    End Sub

    ''' <summary>
    ''' A change list saved by the old version (assembly "EXIFeditor", records without the advanced
    ''' feature) opened through the editor's Open dialog: each record gets its type from the tag
    ''' database, a mask moves to AdvancedFeature, and unknown tags are dropped.
    ''' </summary>
    <Fact>
    Public Sub OldChangeListIsConvertedOnOpening()
        Loaded()
        Dim list As New ArrayList From {
            New PopisZmen_v2("306", "EXIF.Image.DateTime", "x", "2020:01:31 10:00:00", "<<$DA;"""";0y0M1d0h0m0s>>"),
            New PopisZmen_v2("271", "EXIF.Image.Make", "x", "Old", "Contoso"),
            New PopisZmen_v2("999999", "EXIF.Unknown", "x", "Old", "New")}
        Dim fn = Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ".soap")
        Using ms As New MemoryStream
            Call New SoapFormatter().Serialize(ms, list)
            File.WriteAllText(fn, Text.Encoding.UTF8.GetString(ms.ToArray).Replace("/MetaEditor%2C", "/EXIFeditor%2C"))
        End Using
        ' the user types the file name and presses Open, then OK on the conversion notice
        Dim back As ArrayList
        Using Dialogs.Watched()
            Dialogs.Answer(Dialogs.ChooseFile(fn), Dialogs.Press("OK"))
            back = funkce.GetChangesFromFile()
        End Using
        Assert.Equal(2, back.Count)
        Dim d = DirectCast(back(0), PopisZmen), m = DirectCast(back(1), PopisZmen)
        Assert.Equal("Date", d.Type)
        Assert.Equal("2020:01:31 10:00:00", d.StaraHodnota)
        Assert.Equal("<<$DA;"""";0y0M1d0h0m0s>>", d.AdvancedFeature)
        Assert.Equal("String", m.Type)
        Assert.Equal("Contoso", m.NovaHodnota)
        Assert.Null(m.AdvancedFeature)
    End Sub
End Class
