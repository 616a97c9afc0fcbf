''' <summary>
''' Asks which GPS and place values the geotagger writes into the changed photos, and into which
''' tags the place names go. frm(myOptionName.X) gives the choice for one value.
''' </summary>
Public Class geotagger_save

    Public Enum myOptionName
        Latitude
        Longitude
        Altitude
        NearestCity
        Country
        Region
    End Enum

    ''' <summary>
    ''' Whether a value is written and, for the place names, the metadata tag ID it goes into.
    ''' </summary>
    Public Structure MySaveOptions
        Public Checked As Boolean
        Public SelectedID As Integer
    End Structure

    Default Public ReadOnly Property Item(ByVal Name As myOptionName) As MySaveOptions
        Get
            Dim o As New MySaveOptions
            Select Case Name
                Case myOptionName.Latitude
                    o.Checked = lat_chb.Checked
                Case myOptionName.Longitude
                    o.Checked = lon_chb.Checked
                Case myOptionName.Altitude
                    o.Checked = alt_chb.Checked
                Case myOptionName.NearestCity
                    o.Checked = city_chb.Checked
                    o.SelectedID = CInt(city_cb.SelectedValue)
                Case myOptionName.Country
                    o.Checked = country_chb.Checked
                    o.SelectedID = CInt(country_cb.SelectedValue)
                Case myOptionName.Region
                    o.Checked = region_chb.Checked
                    o.SelectedID = CInt(region_cb.SelectedValue)
            End Select
            Return o
        End Get
    End Property

    Private Sub geotagger_save_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Place names exist only when GeoNames look-ups are on.
        city_chb.Checked = My.Settings.geotagger_geonames_on
        country_chb.Checked = My.Settings.geotagger_geonames_on
        region_chb.Checked = My.Settings.geotagger_geonames_on

        NaplnCombo(city_cb, "city")
        NaplnCombo(country_cb, "country")
        NaplnCombo(region_cb, "province")
        PovolitVolby()
    End Sub

    ''' <summary>
    ''' Fills a list with the text tags; each list gets its own view so that the choices stay
    ''' independent. The first IPTC tag whose name holds the key word is preselected.
    ''' </summary>
    Private Sub NaplnCombo(ByVal cb As ComboBox, ByVal klic As String)
        Dim tagy As DataView = Nothing
        Try
            tagy = New DataView(funkce.MDXML.Get_Metadata_Printable_Datatable)
            With cb
                .DisplayMember = "TagFullName"
                .ValueMember = "ID"
                .DataSource = tagy
            End With
            For Each r As DataRowView In tagy
                Dim nazev As String = CStr(r("TagFullName")).ToLower
                If nazev.StartsWith("iptc.") And nazev.Contains(klic) Then
                    cb.SelectedValue = r("ID")
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles city_chb.CheckedChanged, country_chb.CheckedChanged, region_chb.CheckedChanged
        PovolitVolby()
    End Sub

    Private Sub PovolitVolby()
        city_cb.Enabled = city_chb.Checked
        country_cb.Enabled = country_chb.Checked
        region_cb.Enabled = region_chb.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
