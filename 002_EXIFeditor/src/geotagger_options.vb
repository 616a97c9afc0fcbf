''' <summary>
''' Geotagger options: the GPX time zone and the geotagger_* user settings the geotagger reads.
''' The settings are saved on OK only.
''' </summary>
Public Class geotagger_options

    ''' <summary>
    ''' Set only in OK_Button_Click, so it stays False when the dialog is cancelled and callers may
    ''' read it whatever the dialog result.
    ''' </summary>
    Private mTimezoneHasBeenChanged As Boolean = False
    ''' <summary>
    ''' The track colour as the ARGB integer kept in the settings; it is held apart from the button
    ''' colour, which is forced opaque for display.
    ''' </summary>
    Private mTrackLineColor As Integer

    ''' <summary>
    ''' True after OK when the GPX time zone (custom or not, zone, DST) differs from before, so
    ''' that loaded GPX files must be read again.
    ''' </summary>
    Public ReadOnly Property TimezoneHasBeenChanged As Boolean
        Get
            Return mTimezoneHasBeenChanged
        End Get
    End Property

    Private Sub geotagger_options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim zony As DataView = Nothing

        ' The zone list comes from the timezones table of the tag database.
        Try
            ' Any failure here, such as a missing table or sort column, is swallowed: the zone
            ' list stays empty while the other settings below still load.
            zony = New DataView(funkce.MDXML.Tables("timezones"))
            ' Zones are ordered by offset first and by name within the same offset.
            zony.Sort = "TimeOffset, Time_zone"
            With timezone_cb
                .DisplayMember = "Time_zone"
                .ValueMember = "ID"
                .DataSource = zony
            End With
            ' -1 marks that no zone has been stored, and the list then keeps the selection that
            ' binding gave it.
            If My.Settings.geotagger_gpx_timezoneID <> -1 Then timezone_cb.SelectedValue = My.Settings.geotagger_gpx_timezoneID
        Catch ex As Exception
        End Try

        With My.Settings
            tz_custom_rb.Checked = .geotagger_gpx_timezone_custom
            tz_windows_rb.Checked = Not .geotagger_gpx_timezone_custom
            dst_chb.Checked = .geotagger_gpx_timezone_dst
            ' Clamped both ways because NumericUpDown.Value throws outside Minimum to Maximum; the
            ' preview size below is handled the same way.
            interval_nud.Value = Math.Max(interval_nud.Minimum, Math.Min(interval_nud.Maximum, .geotagger_search_interval))
            detail_chb.Checked = .geotagger_map_detail_low
            ' The setting is stored as a turn-off flag, so the box shows its inverse here and is
            ' inverted again on save.
            altitude_chb.Checked = Not .geotagger_turn_off_altitude_calc
            geonames_chb.Checked = .geotagger_geonames_on
            quick_preview_chb.Checked = .geotagger_quick_preview
            preview_size_nud.Value = Math.Max(preview_size_nud.Minimum, Math.Min(preview_size_nud.Maximum, .geotagger_small_preview_size))
            info_marker_chb.Checked = .geotagger_track_info_marker_show
            help_chb.Checked = .geotagger_display_help
            Try
                ' The width is stored as text; Val reads its leading number, e.g. "3" gives 3 and
                ' text without a number gives 0. A value out of range throws into the empty Catch
                ' and the control keeps its designer value.
                line_width_nud.Value = CDec(Val(.geotagger_track_line_width))
            Catch ex As Exception
            End Try
            mTrackLineColor = .geotagger_track_line_color
        End With
        ' Alpha is set to 255 so the button shows an opaque colour whatever alpha byte the stored
        ' integer has.
        line_color_btn.BackColor = Color.FromArgb(255, Color.FromArgb(mTrackLineColor))
        ' Runs after the radio buttons are set, so the zone list and DST box start enabled only in
        ' custom mode.
        PovolitZonu()
    End Sub

    Private Sub tz_custom_rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tz_custom_rb.CheckedChanged
        PovolitZonu()
    End Sub

    Private Sub PovolitZonu()
        timezone_cb.Enabled = tz_custom_rb.Checked
        dst_chb.Enabled = tz_custom_rb.Checked
    End Sub

    Private Sub line_color_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles line_color_btn.Click
        Dim dlg As New ColorDialog
        dlg.Color = line_color_btn.BackColor
        If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' This integer, not the button colour, is what OK saves.
        mTrackLineColor = dlg.Color.ToArgb
        line_color_btn.BackColor = dlg.Color
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Starts from the stored ID, so in Windows mode the old ID is written back unchanged.
        Dim zona As Integer = My.Settings.geotagger_gpx_timezoneID

        ' A custom zone needs a zone picked in the list.
        If tz_custom_rb.Checked And timezone_cb.SelectedValue Is Nothing Then
            ' OK goes no further until a zone is picked; the dialog stays open and nothing is
            ' saved.
            timezone_cb.Focus()
            Exit Sub
        End If
        If tz_custom_rb.Checked Then zona = CInt(timezone_cb.SelectedValue)

        With My.Settings
            ' Computed before the assignments below erase the old values. It is true when the mode
            ' flips, or in custom mode when the zone ID or DST flag differs; Windows mode before
            ' and after counts as unchanged.
            mTimezoneHasBeenChanged = (.geotagger_gpx_timezone_custom <> tz_custom_rb.Checked) _
                Or (tz_custom_rb.Checked And (.geotagger_gpx_timezoneID <> zona Or .geotagger_gpx_timezone_dst <> dst_chb.Checked))
            .geotagger_gpx_timezone_custom = tz_custom_rb.Checked
            .geotagger_gpx_timezoneID = zona
            .geotagger_gpx_timezone_dst = dst_chb.Checked
            .geotagger_search_interval = CInt(interval_nud.Value)
            .geotagger_map_detail_low = detail_chb.Checked
            .geotagger_turn_off_altitude_calc = Not altitude_chb.Checked
            .geotagger_geonames_on = geonames_chb.Checked
            .geotagger_quick_preview = quick_preview_chb.Checked
            .geotagger_small_preview_size = CInt(preview_size_nud.Value)
            .geotagger_track_info_marker_show = info_marker_chb.Checked
            .geotagger_display_help = help_chb.Checked
            ' Saved as the text of a whole number; CInt rounds to even, so a width of 2.5 is
            ' stored as "2".
            .geotagger_track_line_width = CInt(line_width_nud.Value).ToString
            .geotagger_track_line_color = mTrackLineColor
            .Save()
        End With

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
