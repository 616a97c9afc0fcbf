' Declares the designer-side half of the geotagger form: its disposal logic, the toolbar,
' weather-panel and task-pane controls, and the private state the form keeps. That state covers
' map coordinates, the marker, the loaded GPX file and selected track, the selected photo, and the
' weather, wiki and panoramio display toggles. The constructor runs InitializeComponent to build
' the controls.
Imports System.Math
Imports funkce
Imports Newtonsoft.Json

Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class geotagger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ShowWeatherToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowWikiObjectsNearbyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPanoramioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents weather_panel As System.Windows.Forms.Panel
    Friend WithEvents teplota_lbl As System.Windows.Forms.Label
    Friend WithEvents pocasi_img As System.Windows.Forms.PictureBox
    Friend WithEvents TaskPane2 As XPExplorerBar.TaskPane
    Friend WithEvents Expando3 As XPExplorerBar.Expando
    Friend WithEvents humidity_ti As XPExplorerBar.TaskItem
    Friend WithEvents pressure_ti As XPExplorerBar.TaskItem
    Friend WithEvents station_ti As XPExplorerBar.TaskItem
    Friend WithEvents wind_img As System.Windows.Forms.PictureBox
    Friend WithEvents wind_speed As XPExplorerBar.TaskItem
    Friend WithEvents condition_itm As XPExplorerBar.TaskItem

#Region "Pomocne promenne"
    ''' <summary>
    ''' A fixed en-US culture gives a period decimal separator, whatever the user's locale, wherever
    ''' it is passed to formatting or parsing.
    ''' </summary>
    Dim ci As New Globalization.CultureInfo("en-US")

    Const CtrlMask As Integer = 8
    Dim m_MouseIsDown As Boolean = False
    Dim lat, lng, alt As Decimal
    Dim CenterCoord As Coordinate
    Dim MarkerExists As Boolean = False
    Dim MarkerPosition As Coordinate
    Dim CoordMode As enumCoordsMode = enumCoordsMode.Deg

    ''' <summary>
    ''' GPX state starts empty: no file loaded, no file name and no track selected until the user
    ''' picks them.
    ''' </summary>
    Dim GPXFileLoaded As Boolean = False
    Dim GPXfilenameSelected As String = ""
    Dim TrackSelected As Boolean = False
    Dim SelectedTrack As EXIFeditor.GPXUtilClass.GPXTrack

    Dim tmp_file As String = ""

    Dim NulovyBod As Coordinate

    Dim VybranaFotka As PhotoInfo

    Dim ShowInitialHelp As Boolean

    ''' <summary>
    ''' These helper objects start as Nothing, so any code using them has to check for Nothing
    ''' first.
    ''' </summary>
    Dim gpxclass As EXIFeditor.GPXUtilClass = Nothing
    Dim SmallPreviewCtrl As SmallPreview = Nothing
    Dim LegendCtrl As LegendControl = Nothing

    Dim files_dt As GPS_files.filesDataTable = Nothing

    Dim MapWindowVisible As Boolean = True
    ''' <summary>
    ''' A distance of 0 means no splitter position has been stored yet.
    ''' </summary>
    Dim MapWindowSplitterDistance As Integer = 0

    Dim ShowWeather As Boolean = False
    Dim WeatherInfo As WeatherData
    Dim ShowWiki As Boolean = False
    Dim ShowPanoramio As Boolean = False

    Dim AllPhotos() As String = Nothing

    Dim PreviewImg As Image = Nothing

#End Region

    ''' <summary>
    ''' Field initializers above run before this body, so the state already has its defaults when
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
