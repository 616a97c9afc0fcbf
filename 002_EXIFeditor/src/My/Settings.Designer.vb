Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example")>  _
        Public ReadOnly Property Homepage() As String
            Get
                Return CType(Me("Homepage"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/check_new_version.php?apl={0}")>  _
        Public ReadOnly Property NewVersionURL() As String
            Get
                Return CType(Me("NewVersionURL"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FDO_do_backup() As Boolean
            Get
                Return CType(Me("FDO_do_backup"),Boolean)
            End Get
            Set
                Me("FDO_do_backup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FDO_output_path() As String
            Get
                Return CType(Me("FDO_output_path"),String)
            End Get
            Set
                Me("FDO_output_path") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("306")>  _
        Public Property FDO_date_option_tag() As String
            Get
                Return CType(Me("FDO_date_option_tag"),String)
            End Get
            Set
                Me("FDO_date_option_tag") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AF_append_string() As String
            Get
                Return CType(Me("AF_append_string"),String)
            End Get
            Set
                Me("AF_append_string") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AF_replace_string1() As String
            Get
                Return CType(Me("AF_replace_string1"),String)
            End Get
            Set
                Me("AF_replace_string1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AF_replace_string2() As String
            Get
                Return CType(Me("AF_replace_string2"),String)
            End Get
            Set
                Me("AF_replace_string2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_text_mode() As Integer
            Get
                Return CType(Me("AF_text_mode"),Integer)
            End Get
            Set
                Me("AF_text_mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_other_mode() As Integer
            Get
                Return CType(Me("AF_other_mode"),Integer)
            End Get
            Set
                Me("AF_other_mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_mode() As Integer
            Get
                Return CType(Me("AF_date_mode"),Integer)
            End Get
            Set
                Me("AF_date_mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FDO_output_mode() As Integer
            Get
                Return CType(Me("FDO_output_mode"),Integer)
            End Get
            Set
                Me("FDO_output_mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FDO_date_mode() As Integer
            Get
                Return CType(Me("FDO_date_mode"),Integer)
            End Get
            Set
                Me("FDO_date_mode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_years() As Decimal
            Get
                Return CType(Me("AF_date_years"),Decimal)
            End Get
            Set
                Me("AF_date_years") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_months() As Decimal
            Get
                Return CType(Me("AF_date_months"),Decimal)
            End Get
            Set
                Me("AF_date_months") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_days() As Decimal
            Get
                Return CType(Me("AF_date_days"),Decimal)
            End Get
            Set
                Me("AF_date_days") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_hours() As Decimal
            Get
                Return CType(Me("AF_date_hours"),Decimal)
            End Get
            Set
                Me("AF_date_hours") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_minutes() As Decimal
            Get
                Return CType(Me("AF_date_minutes"),Decimal)
            End Get
            Set
                Me("AF_date_minutes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AF_date_seconds() As Decimal
            Get
                Return CType(Me("AF_date_seconds"),Decimal)
            End Get
            Set
                Me("AF_date_seconds") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AF_append_after() As Integer
            Get
                Return CType(Me("AF_append_after"),Integer)
            End Get
            Set
                Me("AF_append_after") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AF_date_apply_to_all() As Boolean
            Get
                Return CType(Me("AF_date_apply_to_all"),Boolean)
            End Get
            Set
                Me("AF_date_apply_to_all") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property MaxRecentFiles() As Integer
            Get
                Return CType(Me("MaxRecentFiles"),Integer)
            End Get
            Set
                Me("MaxRecentFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RecentFiles() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("RecentFiles"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("RecentFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/maps?q={0}{1}+{2}{3}&t=h&hl={4}")>  _
        Public ReadOnly Property GoogleMapsURL() As String
            Get
                Return CType(Me("GoogleMapsURL"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public ReadOnly Property XML_export_version() As Integer
            Get
                Return CType(Me("XML_export_version"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("DimGray")>  _
        Public Property PreviewBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("PreviewBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("PreviewBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property EditUnspecifiedAsByte() As Boolean
            Get
                Return CType(Me("EditUnspecifiedAsByte"),Boolean)
            End Get
            Set
                Me("EditUnspecifiedAsByte") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ASCII")>  _
        Public Property UserCommentEncoding() As String
            Get
                Return CType(Me("UserCommentEncoding"),String)
            End Get
            Set
                Me("UserCommentEncoding") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowFullPictureInPreview() As Boolean
            Get
                Return CType(Me("ShowFullPictureInPreview"),Boolean)
            End Get
            Set
                Me("ShowFullPictureInPreview") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property GPSAccurancy() As String
            Get
                Return CType(Me("GPSAccurancy"),String)
            End Get
            Set
                Me("GPSAccurancy") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("tsmi_fav_")>  _
        Public ReadOnly Property geotagger_favorites_prefix() As String
            Get
                Return CType(Me("geotagger_favorites_prefix"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("gemaps_")>  _
        Public ReadOnly Property geotagger_tmp_file_prefix() As String
            Get
                Return CType(Me("geotagger_tmp_file_prefix"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/ms/micons/red-pushpin.png")>  _
        Public ReadOnly Property geotagger_marker_url() As String
            Get
                Return CType(Me("geotagger_marker_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/kml/pal4/icon46.png")>  _
        Public ReadOnly Property geotagger_photo_url() As String
            Get
                Return CType(Me("geotagger_photo_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("120")>  _
        Public ReadOnly Property geotagger_infowindow_img_w() As String
            Get
                Return CType(Me("geotagger_infowindow_img_w"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("80")>  _
        Public ReadOnly Property geotagger_infowindow_img_h() As String
            Get
                Return CType(Me("geotagger_infowindow_img_h"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("yyyy-MM-ddTHH:mm:ssZ")>  _
        Public ReadOnly Property geotagger_gpxDateFormat() As String
            Get
                Return CType(Me("geotagger_gpxDateFormat"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property geotagger_track_line_width() As String
            Get
                Return CType(Me("geotagger_track_line_width"),String)
            End Get
            Set
                Me("geotagger_track_line_width") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-32768")>  _
        Public Property geotagger_track_line_color() As Integer
            Get
                Return CType(Me("geotagger_track_line_color"),Integer)
            End Get
            Set
                Me("geotagger_track_line_color") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/prog/google_earth/blue_MarkerS.png")>  _
        Public ReadOnly Property geotagger_track_marker_start_url() As String
            Get
                Return CType(Me("geotagger_track_marker_start_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              var pos = new GLatLng({1}, {2});" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              myIcon = new GIcon(G_DEFAULT_ICON);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              myIcon.image = "&Global.Microsoft.VisualBasic.ChrW(34)&"{3}"&Global.Microsoft.VisualBasic.ChrW(34)&";" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              var marker_{0} = new GMarker(pos, {{draggable: false, autoPan:tru"& _ 
            "e, icon: myIcon}});" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              GEvent.addListener(marker_{0}, "&Global.Microsoft.VisualBasic.ChrW(34)&"click"&Global.Microsoft.VisualBasic.ChrW(34)&", function() {{" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              marker_{0}.openInfoWindowHtml("&Global.Microsoft.VisualBasic.ChrW(34)&"{4}"&Global.Microsoft.VisualBasic.ChrW(34)&");" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              }});" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              map.addOverlay(marker_{0});" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            ")>  _
        Public ReadOnly Property geotagger_track_info_marker_JS() As String
            Get
                Return CType(Me("geotagger_track_info_marker_JS"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              var polyline = new GPolyline([{0}], "&Global.Microsoft.VisualBasic.ChrW(34)&"{1}"&Global.Microsoft.VisualBasic.ChrW(34)&", {2});" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              map.addOverlay(polyline);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              map.setCenter(new GLatLng({3},{4}), 13);" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            ")>  _
        Public ReadOnly Property geotagger_track_JS() As String
            Get
                Return CType(Me("geotagger_track_JS"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version="&Global.Microsoft.VisualBasic.ChrW(34)&"1.0"&Global.Microsoft.VisualBasic.ChrW(34)&" encoding="&Global.Microsoft.VisualBasic.ChrW(34)&"utf-16"&Global.Microsoft.VisualBasic.ChrW(34)&"?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://w"& _
            "ww.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  <string />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</ArrayOfString>")>  _
        Public Property geotagger_favorites() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("geotagger_favorites"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("geotagger_favorites") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property geotagger_last_center() As String
            Get
                Return CType(Me("geotagger_last_center"),String)
            End Get
            Set
                Me("geotagger_last_center") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property geotagger_last_folder() As String
            Get
                Return CType(Me("geotagger_last_folder"),String)
            End Get
            Set
                Me("geotagger_last_folder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property geotagger_display_help() As Boolean
            Get
                Return CType(Me("geotagger_display_help"),Boolean)
            End Get
            Set
                Me("geotagger_display_help") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property geotagger_search_interval() As Integer
            Get
                Return CType(Me("geotagger_search_interval"),Integer)
            End Get
            Set
                Me("geotagger_search_interval") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Green")>  _
        Public Property geotagger_tagged_color() As Global.System.Drawing.Color
            Get
                Return CType(Me("geotagger_tagged_color"),Global.System.Drawing.Color)
            End Get
            Set
                Me("geotagger_tagged_color") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/prog/google_earth/blue_MarkerE.png")>  _
        Public ReadOnly Property geotagger_track_marker_end_url() As String
            Get
                Return CType(Me("geotagger_track_marker_end_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public ReadOnly Property geotagger_low_precision_limit() As Integer
            Get
                Return CType(Me("geotagger_low_precision_limit"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/phorum/")>  _
        Public ReadOnly Property SupportForum() As String
            Get
                Return CType(Me("SupportForum"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/?ref=MetaEditor&nomenu=1")>  _
        Public ReadOnly Property ProductHomePageNoMenu() As String
            Get
                Return CType(Me("ProductHomePageNoMenu"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".\doc\QuickHelp.htm")>  _
        Public ReadOnly Property LocalHelp() As String
            Get
                Return CType(Me("LocalHelp"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AdvancedMode() As Boolean
            Get
                Return CType(Me("AdvancedMode"),Boolean)
            End Get
            Set
                Me("AdvancedMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".\doc\donate.htm")>  _
        Public ReadOnly Property DonatePage() As String
            Get
                Return CType(Me("DonatePage"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MetaEditor")>  _
        Public ReadOnly Property XML_export_root_title() As String
            Get
                Return CType(Me("XML_export_root_title"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property RegisterContextMenu() As Boolean
            Get
                Return CType(Me("RegisterContextMenu"),Boolean)
            End Get
            Set
                Me("RegisterContextMenu") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Open with MetaEditor")>  _
        Public ReadOnly Property ContextMenuLabel() As String
            Get
                Return CType(Me("ContextMenuLabel"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OpenMetaEditor")>  _
        Public ReadOnly Property ContextMenuName() As String
            Get
                Return CType(Me("ContextMenuName"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property geotagger_turn_off_altitude_calc() As Boolean
            Get
                Return CType(Me("geotagger_turn_off_altitude_calc"),Boolean)
            End Get
            Set
                Me("geotagger_turn_off_altitude_calc") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property geotagger_map_detail_low() As Boolean
            Get
                Return CType(Me("geotagger_map_detail_low"),Boolean)
            End Get
            Set
                Me("geotagger_map_detail_low") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property geotagger_gpx_timezoneID() As Integer
            Get
                Return CType(Me("geotagger_gpx_timezoneID"),Integer)
            End Get
            Set
                Me("geotagger_gpx_timezoneID") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property geotagger_gpx_timezone_custom() As Boolean
            Get
                Return CType(Me("geotagger_gpx_timezone_custom"),Boolean)
            End Get
            Set
                Me("geotagger_gpx_timezone_custom") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/kml/pal4/icon46s.png")>  _
        Public ReadOnly Property geotagger_photo_shadow_url() As String
            Get
                Return CType(Me("geotagger_photo_shadow_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/ms/micons/pushpin_shadow.png")>  _
        Public ReadOnly Property geotagger_marker_shadow_url() As String
            Get
                Return CType(Me("geotagger_marker_shadow_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300")>  _
        Public Property geotagger_small_preview_size() As Integer
            Get
                Return CType(Me("geotagger_small_preview_size"),Integer)
            End Get
            Set
                Me("geotagger_small_preview_size") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property geotagger_track_info_marker_show() As Boolean
            Get
                Return CType(Me("geotagger_track_info_marker_show"),Boolean)
            End Get
            Set
                Me("geotagger_track_info_marker_show") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("867, 534")>  _
        Public Property geotagger_size() As Global.System.Drawing.Size
            Get
                Return CType(Me("geotagger_size"),Global.System.Drawing.Size)
            End Get
            Set
                Me("geotagger_size") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property geotagger_geonames_on() As Boolean
            Get
                Return CType(Me("geotagger_geonames_on"),Boolean)
            End Get
            Set
                Me("geotagger_geonames_on") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://maps.google.com/mapfiles/kml/pal4/icon42.png")>  _
        Public ReadOnly Property geotagger_weather_url() As String
            Get
                Return CType(Me("geotagger_weather_url"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property geotagger_gpx_timezone_dst() As Boolean
            Get
                Return CType(Me("geotagger_gpx_timezone_dst"),Boolean)
            End Get
            Set
                Me("geotagger_gpx_timezone_dst") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property geotagger_quick_preview() As Boolean
            Get
                Return CType(Me("geotagger_quick_preview"),Boolean)
            End Get
            Set
                Me("geotagger_quick_preview") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FDO_rename_active() As Boolean
            Get
                Return CType(Me("FDO_rename_active"),Boolean)
            End Get
            Set
                Me("FDO_rename_active") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{filename}")>  _
        Public Property FDO_rename_mask() As String
            Get
                Return CType(Me("FDO_rename_mask"),String)
            End Get
            Set
                Me("FDO_rename_mask") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Flickr_recent_folder() As String
            Get
                Return CType(Me("Flickr_recent_folder"),String)
            End Get
            Set
                Me("Flickr_recent_folder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Flickr_recent_manual_value() As String
            Get
                Return CType(Me("Flickr_recent_manual_value"),String)
            End Get
            Set
                Me("Flickr_recent_manual_value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("95")>  _
        Public Property Flickr_recent_selected_tag_value() As Integer
            Get
                Return CType(Me("Flickr_recent_selected_tag_value"),Integer)
            End Get
            Set
                Me("Flickr_recent_selected_tag_value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Picasa_username() As String
            Get
                Return CType(Me("Picasa_username"),String)
            End Get
            Set
                Me("Picasa_username") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Picasa_recent_folder() As String
            Get
                Return CType(Me("Picasa_recent_folder"),String)
            End Get
            Set
                Me("Picasa_recent_folder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Picasa_recent_manual_value() As String
            Get
                Return CType(Me("Picasa_recent_manual_value"),String)
            End Get
            Set
                Me("Picasa_recent_manual_value") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("95")>  _
        Public Property Picasa_recent_selected_tag_value() As Integer
            Get
                Return CType(Me("Picasa_recent_selected_tag_value"),Integer)
            End Get
            Set
                Me("Picasa_recent_selected_tag_value") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("144, 144")>  _
        Public ReadOnly Property Picasa_default_album_size() As Global.System.Drawing.Size
            Get
                Return CType(Me("Picasa_default_album_size"),Global.System.Drawing.Size)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\data\MD.mdb")>  _
        Public ReadOnly Property MD_Access() As String
            Get
                Return CType(Me("MD_Access"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<<$DA;""""{0}"""";{1}y{2}M{3}d{4}h{5}m{6}s>>")>  _
        Public ReadOnly Property AF_date_shift_pattern_forward() As String
            Get
                Return CType(Me("AF_date_shift_pattern_forward"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<<$DS;""""{0}"""";{1}y{2}M{3}d{4}h{5}m{6}s>>")>  _
        Public ReadOnly Property AF_date_shift_pattern_back() As String
            Get
                Return CType(Me("AF_date_shift_pattern_back"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".\MEupdater.exe")>  _
        Public ReadOnly Property MEupdaterPath() As String
            Get
                Return CType(Me("MEupdaterPath"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".\MEupdater.new")>  _
        Public ReadOnly Property MEupdaterPathLatest() As String
            Get
                Return CType(Me("MEupdaterPathLatest"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FileRenameRecentMask() As String
            Get
                Return CType(Me("FileRenameRecentMask"),String)
            End Get
            Set
                Me("FileRenameRecentMask") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("MainWindowSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("MainWindowSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
        Public Property MainWindowLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainWindowLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MainWindowLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SOAPLastUsedDir() As String
            Get
                Return CType(Me("SOAPLastUsedDir"),String)
            End Get
            Set
                Me("SOAPLastUsedDir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property MaxRecentItems() As Integer
            Get
                Return CType(Me("MaxRecentItems"),Integer)
            End Get
            Set
                Me("MaxRecentItems") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version="&Global.Microsoft.VisualBasic.ChrW(34)&"1.0"&Global.Microsoft.VisualBasic.ChrW(34)&" encoding="&Global.Microsoft.VisualBasic.ChrW(34)&"utf-16"&Global.Microsoft.VisualBasic.ChrW(34)&"?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://w"& _
            "ww.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&" />")>  _
        Public Property MyPrefferedTagList() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("MyPrefferedTagList"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("MyPrefferedTagList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version="&Global.Microsoft.VisualBasic.ChrW(34)&"1.0"&Global.Microsoft.VisualBasic.ChrW(34)&" encoding="&Global.Microsoft.VisualBasic.ChrW(34)&"utf-16"&Global.Microsoft.VisualBasic.ChrW(34)&"?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi="&Global.Microsoft.VisualBasic.ChrW(34)&"http://w"& _
            "ww.w3.org/2001/XMLSchema-instance"&Global.Microsoft.VisualBasic.ChrW(34)&" xmlns:xsd="&Global.Microsoft.VisualBasic.ChrW(34)&"http://www.w3.org/2001/XMLSchema"&Global.Microsoft.VisualBasic.ChrW(34)&" />")>  _
        Public Property NewTagHistory() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("NewTagHistory"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("NewTagHistory") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.photo-tools.example/camera_info.php?camera={0}")>  _
        Public ReadOnly Property URL_Info_about_camera() As String
            Get
                Return CType(Me("URL_Info_about_camera"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.EXIFeditor.My.MySettings
            Get
                Return Global.EXIFeditor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
