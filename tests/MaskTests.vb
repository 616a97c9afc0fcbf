Imports EXIFeditor

''' <summary>
''' Advanced-feature masks (funkce.ProcessAFValue) applied to a tag's old value, as Metadata does
''' on saving. The $SM macros (AF_macros.GetStringValue) all pass through GetHodnota, which uses
''' Metadata (WPF) and so cannot run under Mono; only their lists are tested here.
''' </summary>
Public Class MaskTests

    Private Shared Function Apply(old As Object, mask As String) As Object
        Return funkce.ProcessAFValue(New PopisZmen("306", "EXIF.Image.DateTime", "Date", old, Nothing, mask))
    End Function

    ''' <summary>Masks built from the settings patterns as MEwizard.GetPopisZmen builds them.</summary>
    Private Shared Function Shift(forward As Boolean, y%, mo%, d%, h%, mi%, s%) As String
        Dim p = DataTests.Settings(If(forward, "AF_date_shift_pattern_forward", "AF_date_shift_pattern_back"))
        Return String.Format(p, "", y, mo, d, h, mi, s)
    End Function

    <Fact>
    Public Sub DateShiftMovesTheOldDateAcrossMonthEnds()
        Assert.Equal(#2/1/2020 10:00:00 AM#, Apply(#1/31/2020 10:00:00 AM#, Shift(True, 0, 0, 1, 0, 0, 0)))
        Assert.Equal(#2/29/2020 10:00:00 AM#, Apply(#3/1/2020 10:00:00 AM#, Shift(False, 0, 0, 1, 0, 0, 0)))
        ' years, months, days, hours, minutes, seconds, in that order
        Assert.Equal(#4/4/2021 12:05:36 AM#, Apply(#1/31/2020 10:00:00 AM#, Shift(True, 1, 2, 3, 14, 5, 36)))
        Assert.Equal(#12/28/2018 9:54:24 AM#, Apply(#3/1/2020#, Shift(False, 1, 2, 3, 14, 5, 36)))
    End Sub

    <Fact>
    Public Sub TextMasksChangeTheOldValue()
        ' the forms OpenAdvancedFeatures writes
        Assert.Equal("Jan Novak", Apply("Jan", "<<$SAA;"""";"" Novak"">>"))
        Assert.Equal("Mr Jan", Apply("Jan", "<<$SAB;"""";""Mr "">>"))
        Assert.Equal("Jon Jonsson", Apply("Jan Jansson", "<<$SR;"""";""an"";""on"">>"))
        Assert.Equal("JAN", Apply("Jan", "<<$SCU>>"))
        Assert.Equal("jan", Apply("Jan", "<<$SCL>>"))
        ' without a mask the new value is written
        Assert.Equal("Petr", funkce.ProcessAFValue(New PopisZmen("315", "EXIF.Image.Artist", "String", "Jan", "Petr", "")))
    End Sub

    ''' <summary>The groups and labels OpenAdvancedFeatures shows in its macro tree.</summary>
    <Fact>
    Public Sub MacrosAreListedUnderTheirType()
        DataTests.Loaded()
        Dim m As New AF_macros
        Dim files = m.GetMacroListByType(AF_macros.TypMakra.FileTyp).Cast(Of String)
        Assert.Equal(8, files.Count)
        Assert.Contains("{FILESIZE_BYTES}", files)
        Assert.Equal(9, m.GetMacroListByType(AF_macros.TypMakra.DateTyp).Count)
        Assert.Contains("{YEAR}", m.GetMacroListByType(AF_macros.TypMakra.DateTyp).Cast(Of String))
        Assert.Contains("{EXIFMODEL}", m.GetMacroListByType(AF_macros.TypMakra.EXIFTyp).Cast(Of String))
        Assert.Equal({"File", "Date/Time", "EXIF"}, {m.GetTypeString(AF_macros.TypMakra.FileTyp), m.GetTypeString(AF_macros.TypMakra.DateTyp), m.GetTypeString(AF_macros.TypMakra.EXIFTyp)})
    End Sub
End Class
