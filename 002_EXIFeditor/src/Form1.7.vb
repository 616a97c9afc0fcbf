Imports funkce
Imports Omno.NewFtb.ControlExtenders
Imports FlickrNet
Imports DotNetSpecifics
Imports Google.GData.Client
Imports Google.GData.Extensions
Imports Google.GData.Photos
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' The form starts in TextEdit mode.
    ''' </summary>
    Dim editMode As OvladaciPrvky.EditovaciMod = OvladaciPrvky.EditovaciMod.TextEdit
    ''' <summary>
    ''' New Point starts at (0, 0).
    ''' </summary>
    Dim m_PanStartPoint As New Point
    ''' <summary>
    ''' This starts as False.
    ''' </summary>
    Dim PovolitPosunNahledu As Boolean = False
    ''' <summary>
    ''' These Hashtables are untyped, so every lookup returns Object and needs a cast. Reading a key
    ''' that is not present returns Nothing rather than throwing, so callers must check for Nothing.
    ''' </summary>
    Dim EXIFtypes As New Hashtable
    Dim MData As New Hashtable
    Dim RecentFiles As New Hashtable

    ''' <summary>
    ''' This starts as False.
    ''' </summary>
    Dim RunWizard As Boolean = False
    ''' <summary>
    ''' True while a non-empty text filter is set; only ZmenaFiltru assigns it.
    ''' This starts as False.
    ''' </summary>
    Private FilterON As Boolean = False
    ''' <summary>
    ''' The constructor adjusts the thread cultures first and only then builds the controls.
    ''' Reversing that order would create the controls with the system language.
    ''' </summary>
    Public Sub New()
        ' The culture must be set before InitializeComponent, because the designer loads localized
        ' resources using the current UI culture. Any UI language other than Czech falls back to
        ' English, while Czech users keep both of their cultures exactly as the system set them.
        If System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName <> "cs" Then
            ' Only the thread running the constructor is switched here. Other threads start with
            ' the system defaults unless they are set separately.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en")
            ' CreateSpecificCulture turns the neutral "en" into a specific culture, which is
            ' en-US. From here on, number and date parsing and formatting on this thread use its
            ' conventions, such as a dot as the decimal separator. A Czech user keeps the system
            ' culture, so the same text can parse differently for them.
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en")
        End If
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on the explicit Dispose path. When disposing is
        ' False, other managed objects may already be finalized and must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base class must always be called, whatever the value of disposing, so the window
        ' handle and base resources are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
