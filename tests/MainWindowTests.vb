Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Windows.Forms
Imports EXIFeditor
Imports Tests.Dialogs

''' <summary>
''' The main window (Form1) and the funkce functions its jobs run through, as far as they run
''' without WPF: opening a photo's tags (Form1.NacteniDat), the queue view (ZobrazitZmeny) and
''' writing cannot run under Mono. Each test shows a Form1 as the program does (Form1_Load runs)
''' and drives it through its menus and buttons; dialogs are answered by a timer as the user would.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>The user settings these jobs change; each test puts them back.</summary>
    Private Shared ReadOnly Kept As String() = {"AdvancedMode", "RecentFiles", "MaxRecentFiles", "PreviewBackgroundColor",
        "MainWindowLocation", "MainWindowSize", "UserCommentEncoding", "EditUnspecifiedAsByte", "NewVersionURL"}
    ''' <summary>
    ''' Holds a copy of each Kept setting, taken in the constructor and written back in Dispose. A
    ''' string collection is stored as a fresh copy, so a test that changes the live collection in
    ''' place does not also change the value kept here.
    ''' </summary>
    Private ReadOnly saved As New Dictionary(Of String, Object)
    ''' <summary>
    ''' The program's own settings object, reached through its assembly by DataTests.Settings. The
    ''' tests read and write settings only through its indexer, by name.
    ''' </summary>
    Private ReadOnly S As System.Configuration.ApplicationSettingsBase = DataTests.Settings
    ''' <summary>
    ''' As a field initializer this runs before the constructor body, so dialogs are watched for the
    ''' whole test. Dispose ends the watch last, after the windows are gone.
    ''' </summary>
    Private ReadOnly watch As IDisposable = Dialogs.Watched()

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this constructor runs before every test and
    ''' Dispose runs after it.
    ''' </summary>
    Public Sub New()
        For Each n In Kept
            Dim v = S(n)
            ' A StringCollection is a reference object. Keeping the reference alone would restore
            ' a list the test had already changed, so its strings are copied into a new
            ' collection.
            If TypeOf v Is Specialized.StringCollection Then
                Dim c As New Specialized.StringCollection
                c.AddRange(DirectCast(v, Specialized.StringCollection).Cast(Of String).ToArray)
                v = c
            End If
            saved(n) = v
        Next
        ' The change queue is shared state in funkce. Clearing it keeps changes left by an earlier
        ' test from triggering the exit, load or remove questions.
        funkce.SeznamZmen.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList first, because disposing a form takes it out of that
        ' collection while the loop walks it. This also removes windows a test left open, such as
        ' About or the quick finder.
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        funkce.SeznamZmen.Clear()
        ' Puts back every setting captured in New, whatever the test did. Save then stores them,
        ' so a later Reload in another test reads the original values.
        For Each kv In saved
            S(kv.Key) = kv.Value
        Next
        S.Save()
        ' Ended after the windows are disposed, so each pending answer timer is stopped and any
        ' recorded dialog problem is thrown as this test's failure.
        watch.Dispose()
    End Sub

    ''' <summary>The main window as the program starts it: New, then Show runs Form1_Load.</summary>
    Private Shared Function Shown(Optional browser As List(Of String) = Nothing) As Form1
        ' Constructing the form does not run Form1_Load. That is why the browser recorder is put
        ' in place before Show: the navigation made during loading is then captured too.
        Dim f As New Form1
        If browser IsNot Nothing Then BrowserCalls.Record(f.wb, browser)
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' A random name in the temp folder. Nothing is created, so each caller decides whether and
    ''' when the file exists.
    ''' </summary>
    Private Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath, Path.GetRandomFileName & ext)
    End Function

    ''' <summary>A small JPEG, written only when the job needs it (a listed file that exists is read through WPF).</summary>
    Private Shared Sub WritePhoto(fn As String, w As Integer, h As Integer)
        ' A blank bitmap of the requested size, saved as JPEG. A preview can then be checked by
        ' its pixel size alone.
        Using bmp As New Bitmap(w, h)
            bmp.Save(fn, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' Stands between the embedded WebBrowser and Mono's browser engine (which shows nothing) and
    ''' notes what the program asks it to show: "Go(url)", "Back()", ...
    ''' </summary>
    Private Class BrowserCalls
        Inherits RealProxy
        ''' <summary>
        ''' The real object each call is forwarded to: either the browser host or the navigation
        ''' object that the host returns.
        ''' </summary>
        Private ReadOnly target As Object
        Private ReadOnly calls As List(Of String)
        ''' <summary>
        ''' False for the proxy around the host, which only wraps what get_Navigation returns. True
        ''' for the proxy around the navigation object, whose calls are recorded.
        ''' </summary>
        Private ReadOnly isNavigation As Boolean

        ''' <summary>
        ''' MyBase.New(iface) makes the transparent proxy present itself as that interface type, so
        ''' it can be stored in a field of that type.
        ''' </summary>
        Private Sub New(iface As Type, target As Object, calls As List(Of String), isNavigation As Boolean)
            MyBase.New(iface)
            Me.target = target
            Me.calls = calls
            Me.isNavigation = isNavigation
        End Sub

        ''' <summary>
        ''' Replaces the private webHost field of WebBrowserBase with a proxy of the field's own
        ''' type that wraps the current host. From then on, every call the control makes to its host
        ''' passes through Invoke below.
        ''' </summary>
        Shared Sub Record(wb As WebBrowser, calls As List(Of String))
            Dim host = GetType(WebBrowserBase).GetField("webHost", BindingFlags.NonPublic Or BindingFlags.Instance)
            host.SetValue(wb, New BrowserCalls(host.FieldType, host.GetValue(wb), calls, False).GetTransparentProxy)
        End Sub

        ''' <summary>
        ''' Each call runs first on the real target with the same arguments, so the browser behaves
        ''' as before. Recording happens only after the call returns, so a call that throws is not
        ''' recorded.
        ''' </summary>
        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim c = DirectCast(msg, IMethodCallMessage)
            Dim result = c.MethodBase.Invoke(target, c.Args)
            If isNavigation Then
                ' Recorded as the method name followed by the arguments joined with ", ". A Go
                ' with a path gives Go(path), a parameterless Back gives Back(), and Reload with
                ' an enum value gives Reload(None).
                calls.Add(c.MethodName & "(" & String.Join(", ", c.Args) & ")")
            ElseIf c.MethodName = "get_Navigation" Then
                ' The returned navigation object is wrapped in a second proxy typed as the
                ' getter's return type. Calls made on that object, not on the host, are the ones
                ' that get recorded.
                result = New BrowserCalls(DirectCast(c.MethodBase, MethodInfo).ReturnType, result, calls, True).GetTransparentProxy
            End If
            ' Hands the real result back to the caller of the transparent proxy, together with the
            ' original call context.
            Return New ReturnMessage(result, Nothing, 0, c.LogicalCallContext, c)
        End Function
    End Class

    <Fact>
    Public Sub StartShowsTitledWindowWithHelpPageAtSavedPlace()
        ' The values are set before Shown so that Form1_Load reads them. A place well inside the
        ' screen is used unchanged.
        S("MainWindowLocation") = New Point(60, 70)
        S("MainWindowSize") = New Size(900, 650)
        Dim browser As New List(Of String)
        Using f = Shown(browser)
            Assert.Equal("MetaEditor", f.Text)  ' message 28
            ' The single recorded call shows that loading navigates exactly once, to the quick
            ' help page, whose path is built from the work directory.
            Assert.Equal({"Go(" & funkce.GetWorkdir & "\.\doc\QuickHelp.htm)"}, browser)
            Assert.Equal(New Point(60, 70), f.Location)
            Assert.Equal(New Size(900, 650), f.Size)
            Assert.Equal("", funkce.GetCurrentFileName())  ' funkce reaches the window (basicWindow)
        End Using
        ' a place at the screen's edge or off the screen falls back to 25,25
        S("MainWindowLocation") = New Point(0, 70)
        ' A new window reads the changed setting during its own load, so Shown is called again
        ' instead of reusing the first window.
        Using f = Shown()
            Assert.Equal(New Point(25, 25), f.Location)
        End Using
    End Sub

    <Fact>
    Public Sub AdvancedModeShowsTheQueueAndIsSaved()
        ' Forced to basic mode first, so the test starts from a known state whatever the stored
        ' setting was.
        S("AdvancedMode") = False
        Using f = Shown()
            Assert.False(f.Expando2.Visible)
            Assert.Equal("Basic mode", f.StatusBarPane_mode.Text)  ' message 91
            f.AdvancedModeToolStripMenuItem.PerformClick()
            ' Reload discards in-memory values and reads the stored ones. True after Reload shows
            ' that the click saved the setting rather than only changing it in memory.
            S.Reload()  ' saved at once
            Assert.True(CBool(S("AdvancedMode")))
            Assert.True(f.Expando2.Visible)
            Assert.True(f.AdvancedModeToolStripMenuItem.Checked)
            Assert.Equal("Advanced mode", f.StatusBarPane_mode.Text)  ' message 92
            ' The second click toggles back. The in-memory value is read here, so no Reload is
            ' needed.
            f.AdvancedModeToolStripMenuItem.PerformClick()
            Assert.False(CBool(S("AdvancedMode")))
            Assert.False(f.Expando2.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RecentFileIsListedAndReopened()
        ' Neither path is created on disk, so the window only lists the names and never reads
        ' them.
        Dim a = TempFile(".jpg"), b = TempFile(".jpg")
        Dim recent As New Specialized.StringCollection
        recent.AddRange({a, b})
        S("RecentFiles") = recent
        Using f = Shown()
            ' Menu entries are numbered from 1, in the stored order, and show only the file name.
            Dim items = f.ToolStripSplitButton7.DropDownItems.Cast(Of ToolStripItem).ToList
            Assert.Equal({"1: " & Path.GetFileName(a), "2: " & Path.GetFileName(b)}, items.Select(Function(x) x.Text))
            ' b is not on disk: it is listed and selected without being read (reading goes through WPF)
            items(1).PerformClick()
            Assert.Equal(b, funkce.GetCurrentFileName())
            Assert.Equal({b}, funkce.SeznamFotek.Cast(Of String))
            Assert.Equal("Photos selected: 1", f.Label6.Text)  ' message 65
            ' Clicking the same entry again still leaves one item, so a file already listed is not
            ' added twice.
            items(1).PerformClick()
            Assert.Equal(1, f.filelist.Items.Count)
        End Using
    End Sub

    ''' <summary>Opening a file puts it first; the menu lists all, the setting keeps MaxRecentFiles.</summary>
    <Fact>
    Public Sub RecentFilesPutTheNewestFirstAndKeepTheMaximum()
        ' MaxRecentFiles equals the list length, so any name not yet in the list has to push the
        ' oldest one out.
        Dim recent As New Specialized.StringCollection
        recent.AddRange({"/p/a.jpg", "/p/b.jpg", "/p/c.jpg"})
        S("RecentFiles") = recent
        S("MaxRecentFiles") = 3
        Using f = Shown()
            ' A name already present moves to the front instead of being duplicated: a, b, c
            ' becomes c, a, b.
            funkce.UpdateRecentFiles("/p/c.jpg")
            Assert.Equal({"/p/c.jpg", "/p/a.jpg", "/p/b.jpg"}, DirectCast(S("RecentFiles"), Specialized.StringCollection).Cast(Of String))
            ' A new name goes first and the last one drops: d, c, a. The maximum of 3 cuts b.
            funkce.UpdateRecentFiles("/p/d.jpg")
            Assert.Equal({"/p/d.jpg", "/p/c.jpg", "/p/a.jpg"}, DirectCast(S("RecentFiles"), Specialized.StringCollection).Cast(Of String))
            ' The menu is not trimmed. It keeps all four names seen in this session, newest first,
            ' while the setting holds three.
            Assert.Equal({"1: d.jpg", "2: c.jpg", "3: a.jpg", "4: b.jpg"}, f.ToolStripSplitButton7.DropDownItems.Cast(Of ToolStripItem).Select(Function(x) x.Text))
        End Using
    End Sub

    <Fact>
    Public Sub LargePreviewShowsTheSelectedPhoto()
        Dim fn = TempFile(".jpg")
        Using f = Shown()
            ' listed as Open lists it, before it is on disk (a listed file that exists is read through WPF)
            f.filelist.Items.Add(New ComboboxItem_ex(Path.GetFileName(fn), fn))
            f.filelist.SelectedIndex = 0
            ' Written only after the selection, so the main window never reads it but the preview
            ' can load it.
            WritePhoto(fn, 320, 200)
            Dim shownImage As Size
            Dim openAfterKey As Boolean
            ' The handler runs once the preview appears. The values it captures are checked only
            ' after the click that opened the preview has returned.
            Dim seen = Answer(Sub(d)
                                  ' a window manager activates the new window; Activated loads the picture
                                  d.GetType.GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {EventArgs.Empty})
                                  Dim pict = DirectCast(d, LargePreview).pict.Image
                                  If pict IsNot Nothing Then shownImage = pict.Size
                                  ' only Esc closes the preview
                                  d.GetType.GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {New KeyPressEventArgs("a"c)})
                                  ' Read before the handler closes the window, so the flag
                                  ' reflects the effect of the key alone.
                                  openAfterKey = d.Visible And Not d.IsDisposed
                                  ' The handler closes the preview itself; otherwise the watch
                                  ' would report it as unanswered once its patience ran out.
                                  If Not d.IsDisposed Then d.Close()
                              End Sub)
            ' Answer timers fire only while a message loop runs. The values below are therefore
            ' set only if the preview's own loop ran before this click returned.
            f.ToolStripButton14.PerformClick()
            ' Each seen entry is the window's type name, then a colon, then its texts joined with
            ' " | ".
            Assert.Equal({"LargePreview: Preview"}, seen)
            Assert.Equal(New Size(320, 200), shownImage)
            Assert.True(openAfterKey)
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensBesideTheWindowWithTheVersion()
        Using f = Shown()
            f.AboutToolStripMenuItem1.PerformClick()
            ' Single also proves that exactly one About window is open.
            Dim about = Application.OpenForms.OfType(Of About).Single
            Assert.True(about.Visible)
            ' My.Application.Info describes the running exe (here the test host)
            Assert.Equal("Version " & Assembly.GetEntryAssembly.GetName.Version.ToString, about.Label2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CreditsOpenOverTheWindowUntilOk()
        Using f = Shown()
            ' The answer is queued before the click, because the click does not return while the
            ' Credits window is open.
            Dim seen = Answer(Press("OK"))
            f.CreditsToolStripMenuItem.PerformClick()
            Assert.Single(seen)
            Assert.StartsWith("Credits: Credits", seen(0))
            ' No Credits form is left open, which shows that OK closed it rather than the watch.
            Assert.Empty(Application.OpenForms.OfType(Of Credits))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndThePreviewTakesTheColour()
        ' Started at 8, so the new value of 3 is a visible change.
        S("MaxRecentFiles") = 8
        Using f = Shown()
            ' Sets the recent-file count and the preview colour in the options form, then presses
            ' Button1. The asserts below show that this applies and saves both values.
            Dim seen = Answer(Sub(d)
                                  Dim o = DirectCast(d, frmOptions)
                                  o.NumericUpDown1.Value = 3
                                  o.Panel1.BackColor = Color.Teal
                                  o.Button1.PerformClick()
                              End Sub)
            f.OptionsToolStripMenuItem1.PerformClick()
            Assert.Single(seen)
            ' The colour reaches the open window's preview at once, without a restart.
            Assert.Equal(Color.Teal, f.nahled.BackColor)
        End Using
        ' Reload runs after the window is disposed and reads the stored values. This shows the
        ' options were saved, not only held in memory.
        S.Reload()
        Assert.Equal(3, CInt(S("MaxRecentFiles")))
        Assert.Equal(Color.Teal, S("PreviewBackgroundColor"))
    End Sub

    <Fact>
    Public Sub HelpMenuPagesOpenInTheBrowserTab()
        Dim browser As New List(Of String)
        Using f = Shown(browser)
            ' The navigation made at load time is cleared, so only the calls made by the menu
            ' items are compared.
            browser.Clear()
            ' Another tab is selected first, so the switch to the browser tab can be seen.
            f.TabControl1.SelectedTab = f.tab_log
            f.HelpToolStripMenuItem.PerformClick()
            Assert.Same(f.tab_browser, f.TabControl1.SelectedTab)
            f.DonateToolStripMenuItem.PerformClick()
            f.WebSiteToolStripMenuItem.PerformClick()
            f.SupportForumToolStripMenuItem.PerformClick()
            ' Local pages are built from the work directory and web pages from the Homepage and
            ' SupportForum settings, listed in click order.
            Assert.Equal({"Go(" & funkce.GetWorkdir & "\.\doc\QuickHelp.htm)", "Go(" & funkce.GetWorkdir & "\.\doc\donate.htm)",
                          "Go(" & CStr(S("Homepage")) & ")", "Go(" & CStr(S("SupportForum")) & ")"}, browser)
        End Using
    End Sub

    <Fact>
    Public Sub BrowserToolbarGoesBackForwardStopsAndReloads()
        Dim browser As New List(Of String)
        Using f = Shown(browser)
            browser.Clear()
            ' The four toolbar buttons are clicked in order; each one maps to a single navigation
            ' call in the recorded list.
            f.ToolStripButton3.PerformClick()
            f.ToolStripButton4.PerformClick()
            f.ToolStripButton7.PerformClick()
            f.ToolStripButton6.PerformClick()
            Assert.Equal({"Back()", "Forward()", "Stop()", "Reload(None)"}, browser)
        End Using
    End Sub

    <Fact>
    Public Sub QueueIsSavedFromItsMenuAndReadBack()
        Dim fn = TempFile(".soap")
        Using f = Shown()
            ' A photo is listed first. The queue then gets a string change, a UShort pair, an
            ' entry with only a new value and an advanced-feature text, and a byte array with no
            ' new value.
            Listed(f, "a.jpg")
            funkce.SeznamZmen.AddRange({New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "Jan Novak", Nothing),
                                        New PopisZmen("274", "EXIF.Image.Orientation", "Short", CUShort(1), CUShort(6), Nothing),
                                        New PopisZmen("270", "EXIF.Image.ImageDescription", "String", Nothing, "Lake", "<<$SAA;x;"" at dusk"">>"),
                                        New PopisZmen("37500", "EXIF.Photo.MakerNote", "Undefined", New Byte() {1, 2}, Nothing, Nothing)})
            ' The file dialog is answered before the Save click, because the click blocks while
            ' that dialog is open.
            Answer(ChooseFile(fn))
            f.SaveToolStripMenuItem.PerformClick()
            Assert.Equal("Saved to:  " & fn, f.StatusBar.Text)  ' message 13
        End Using
        ' The list is read back after the window is gone, so GetChangesFromFile runs with no main
        ' window open. If no second window appears, the pending OK is dropped when the watch ends.
        Answer(ChooseFile(fn), Press("OK"))  ' OK would close a message that the list cannot be read
        Dim back = funkce.GetChangesFromFile().Cast(Of PopisZmen).ToList
        Assert.Equal({"315", "274", "270", "37500"}, back.Select(Function(x) x.Tag))
        Assert.Equal({"EXIF.Image.Artist", "EXIF.Image.Orientation", "EXIF.Image.ImageDescription", "EXIF.Photo.MakerNote"}, back.Select(Function(x) x.Nazev))
        Assert.Equal({"String", "Short", "String", "Undefined"}, back.Select(Function(x) x.Type))
        ' Each old value comes back with its own type (String, UShort, byte array), and Nothing
        ' stays Nothing through the saved file.
        Assert.Equal({"Old", CUShort(1), Nothing, New Byte() {1, 2}}, back.Select(Function(x) x.StaraHodnota))
        Assert.Equal({"Jan Novak", CUShort(6), "Lake", Nothing}, back.Select(Function(x) x.NovaHodnota))
        Assert.Equal({Nothing, Nothing, "<<$SAA;x;"" at dusk"">>", Nothing}, back.Select(Function(x) x.AdvancedFeature))
    End Sub

    ''' <summary>Loading a list over queued changes asks first; No keeps the queue (Yes goes on to show it, through WPF).</summary>
    <Fact>
    Public Sub LoadingAQueueOverQueuedChangesAsksFirst()
        Using f = Shown()
            Listed(f, "a.jpg")
            Dim queued As New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "New", Nothing)
            funkce.SeznamZmen.Add(queued)
            ' The reference is kept to show that No leaves the same queue object in funkce, not a
            ' copy or a new list.
            Dim queue = funkce.SeznamZmen
            Dim seen = Answer(Press("No"))
            f.LoadToolStripMenuItem.PerformClick()
            Assert.Single(seen)
            ' The question is matched by message 40 of the tag database, so the test does not
            ' hard-code its wording.
            Assert.Contains(funkce.MDXML.Get_MessagesByID(40), seen(0))
            Assert.Same(queue, funkce.SeznamZmen)
            Assert.Equal({queued}, funkce.SeznamZmen.Cast(Of PopisZmen))
        End Using
    End Sub

    <Fact>
    Public Sub VersionCheckGetsTheNumberAndComparesItWithTheProgram()
        ' The server answers every request with this body, whatever the path.
        Using server As New LocalServer(System.Text.Encoding.ASCII.GetBytes("9.9.9.9"))
            ' CheckVersion fills {0} in the URL with the program's name, as the recorded request
            ' below shows.
            S("NewVersionURL") = server.Url & "check?apl={0}"
            Assert.Equal("9.9.9.9", funkce.CheckVersion())
            Assert.Equal({"/check?apl=MetaEditor"}, server.Requests)
        End Using
        ' number by number against the running exe's version
        Dim v = Assembly.GetEntryAssembly.GetName.Version
        ' Only the revision is one higher. Compared number by number, that counts as newer.
        Assert.True(funkce.OnlineVerzeJeNovejsi(String.Format("{0}.{1}.{2}.{3}", v.Major, v.Minor, v.Build, v.Revision + 1)))
        ' A three-part version with a higher minor number is newer, even with build 0 and no
        ' revision.
        Assert.True(funkce.OnlineVerzeJeNovejsi(String.Format("{0}.{1}.{2}", v.Major, v.Minor + 10, 0)))
        ' An equal version is not newer.
        Assert.False(funkce.OnlineVerzeJeNovejsi(v.ToString))
        ' A lower major number is not newer, however large the numbers after it.
        Assert.False(funkce.OnlineVerzeJeNovejsi(String.Format("{0}.99.99.99", v.Major - 1)))
        ' Text that is not a version gives False rather than an exception.
        Assert.False(funkce.OnlineVerzeJeNovejsi("<html>Service unavailable</html>"))
    End Sub

    <Fact>
    Public Sub VersionCheckErrorAsksForProxyLoginRetriesAndReports()
        ' Loaded also sets funkce.MDXML, which supplies the message texts compared below.
        DataTests.Loaded()  ' as Form1_Load does before any check
        ' With no body, every request gets 404.
        Using server As New LocalServer(Nothing)
            S("NewVersionURL") = server.Url & "check?apl={0}"
            ' Three windows in order: the error message, the proxy login (filled in and
            ' confirmed), and the final report.
            Dim seen = Answer(Press("OK"),
                              Sub(d)
                                  Dim p = DirectCast(d, ProxyLogin)
                                  p.UsernameTextBox.Text = "DOMAIN\user"
                                  p.PasswordTextBox.Text = "secret"
                                  Press("OK")(d)
                              End Sub,
                              Press("OK"))
            ' After the retry also fails, the check returns an empty string.
            Assert.Equal("", funkce.CheckVersion())
            ' One request for the first try and one for the retry after the login.
            Assert.Equal(2, server.Requests.Count)
            Assert.Equal(3, seen.Count)
            ' The 404 status appears in the text of both error windows.
            Assert.Contains("404", seen(0))
            Assert.StartsWith("ProxyLogin", seen(1))
            Assert.Contains(funkce.MDXML.Get_MessagesByID(42), seen(2))
            Assert.Contains("404", seen(2))
        End Using
    End Sub

    ''' <summary>
    ''' The updater's processes that this test run started (children of this process); with
    ''' waitSeconds, waits that long for one (a child shows its own command line only once it runs).
    ''' </summary>
    Private Shared Function StartedUpdaters(Optional waitSeconds As Integer = 0) As List(Of Integer)
        ' Children are found through /proc, so this works only where /proc exists. In
        ' /proc/pid/stat the parent id is the second field after the closing parenthesis.
        Dim mine = Process.GetCurrentProcess.Id
        Dim found As New List(Of Integer)
        ' With the default of 0 seconds the deadline has already passed after the first scan, so
        ' the loop runs once.
        Dim until = Date.Now.AddSeconds(waitSeconds)
        Do
            For Each d In Directory.GetDirectories("/proc")
                Dim pid As Integer
                If Not Integer.TryParse(Path.GetFileName(d), pid) Then Continue For
                ' A process may exit between the directory listing and the reads; its failed read
                ' is skipped.
                Try
                    Dim stat = File.ReadAllText(d & "/stat")
                    ' The last ")" is searched because the command name inside the parentheses may
                    ' itself contain ")" or spaces. For "1234 (x) S 999 ...", the text after ") "
                    ' is "S 999 ...", and item 1 is 999.
                    Dim parent = CInt(stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)(1))
                    ' cmdline holds the arguments separated by NUL characters. Contains finds the
                    ' updater's file name in any of them.
                    If parent = mine AndAlso File.ReadAllText(d & "/cmdline").Contains("MEupdater.exe") Then found.Add(pid)
                Catch
                End Try
            Next
            ' Returns as soon as one updater is found, or at the deadline with an empty list.
            If found.Count > 0 OrElse Date.Now > until Then Return found
            Threading.Thread.Sleep(50)
        Loop
    End Function

    <Fact>
    Public Sub NewVersionStartsTheUpdaterAndCurrentOneIsReported()
        ' A very low version, so the running program counts as current.
        Using server As New LocalServer(System.Text.Encoding.ASCII.GetBytes("0.0.0.1"))
            S("NewVersionURL") = server.Url & "check?apl={0}"
            Using f = Shown()
                f.CheckNewVersionToolStripMenuItem.PerformClick()
                ' The "current" window is shown, the main window stays open, and no updater child
                ' is running.
                Assert.True(Application.OpenForms.OfType(Of VersionIsCurrent).Single.Visible)
                Assert.False(f.IsDisposed)
                Assert.Empty(StartedUpdaters)
            End Using
            ' newer than the running exe (here the test host)
            server.Body = System.Text.Encoding.ASCII.GetBytes(Assembly.GetEntryAssembly.GetName.Version.Major + 1 & ".0.0.0")
            Using f = Shown()
                ' The current directory points at the folder of the MEupdater assembly only for
                ' the click. Finally restores it, so a failing click cannot leave it changed.
                Dim dir = Environment.CurrentDirectory
                Environment.CurrentDirectory = Path.GetDirectoryName(GetType(MEupdater.Form1).Assembly.Location)
                Try
                    f.CheckNewVersionToolStripMenuItem.PerformClick()
                Finally
                    Environment.CurrentDirectory = dir
                End Try
                ' Every updater found is killed before the asserts, so a failed assert leaves no
                ' process running.
                Dim started = StartedUpdaters(10)
                For Each pid In started
                    Process.GetProcessById(pid).Kill()
                Next
                Assert.Single(started)
                ' The window is disposed once the updater has been started.
                Assert.True(f.IsDisposed)  ' the window closes for the updater
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksWhileChangesAreQueuedThenCleansUpAndSavesThePlace()
        ' Temp files named after the product and an underscore are what exit cleans up. An empty
        ' one is created to check that it goes.
        Dim product = Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyProductAttribute).Product
        Dim temp = Path.Combine(Path.GetTempPath, product & "_" & Path.GetRandomFileName)
        File.WriteAllText(temp, "")
        Using f = Shown()
            ' A queued change makes exit ask before closing.
            funkce.SeznamZmen.Add(New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "New", Nothing))
            ' No cancels the exit, so the window stays open.
            Dim seen = Answer(Press("No"))
            f.ExitToolStripMenuItem.PerformClick()
            Assert.Single(seen)
            Assert.Contains(funkce.MDXML.Get_MessagesByID(26), seen(0))
            Assert.False(f.IsDisposed)
            ' Moved before the confirmed exit; this place must be what gets saved.
            f.Location = New Point(80, 90)
            ' Yes confirms the exit: the form closes and is disposed.
            seen = Answer(Press("Yes"))
            f.ExitToolStripMenuItem.PerformClick()
            Assert.Single(seen)
            Assert.True(f.IsDisposed)
        End Using
        ' The temp file made above was removed by exit.
        Assert.False(File.Exists(temp))
        ' Reload reads the stored value, showing the location was saved at exit.
        S.Reload()
        Assert.Equal(New Point(80, 90), S("MainWindowLocation"))
    End Sub

    ''' <summary>Photos dropped on the window, not on disk (a listed file that exists is read through WPF).</summary>
    Private Shared Function Listed(f As Form1, ParamArray names As String()) As String()
        ' A random folder that is never created, so no dropped file exists and nothing is read.
        Dim dir = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Dim files = names.Select(Function(n) Path.Combine(dir, n)).ToArray
        ' A FileDrop data object with Copy both allowed and chosen, the form a file drag gives.
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        ' OnDragDrop is protected on Form, so reflection raises DragDrop on the window directly.
        GetType(Form).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {drop})
        Return files
    End Function

    ''' <summary>KML import (File > Import GPS): ImportGPS reads the file's point, looks up the six GPS tags (through WPF's Metadata, by class and name split at the first dot, as here) and queues them.</summary>
    <Fact>
    Public Sub KmlImportQueuesTheSixGpsTags()
        Dim kml = TempFile(".kml")
        ' A point west of Greenwich and north of the equator: -14.5 gives W with 14.5, 50.25 gives
        ' N, and altitude 230 gives reference 0.
        File.WriteAllText(kml, "<kml xmlns=""http://www.opengis.net/kml/2.2""><Placemark><Point><coordinates>-14.5,50.25,230</coordinates></Point></Placemark></kml>")
        Dim gps = New GoogleEarth().GetGPSinfoFromFile(kml)
        Assert.Equal({"W", "N", "0"}, {gps.GPSLongitudeRef, gps.GPSLatitudeRef, gps.GPSAltitudeRef})
        Assert.Equal({14.5, 50.25, 230.0}, {gps.GPSLongitude, gps.GPSLatitude, gps.GPSAltitude})
        Dim names = {"EXIF.GPSInfo.GPSAltitude", "EXIF.GPSInfo.GPSAltitudeRef", "EXIF.GPSInfo.GPSLatitude", "EXIF.GPSInfo.GPSLatitudeRef", "EXIF.GPSInfo.GPSLongitude", "EXIF.GPSInfo.GPSLongitudeRef"}
        Using f = Shown()
            ' Add2PopisZmen is private, so reflection calls it with the tag's data row, as
            ' ImportGPS would after its lookup.
            Dim queue = GetType(Form1).GetMethod("Add2PopisZmen", BindingFlags.NonPublic Or BindingFlags.Instance)
            For Each n In names
                ' Only the first dot splits the name: "EXIF.GPSInfo.GPSAltitude" gives class
                ' "EXIF" and tag name "GPSInfo.GPSAltitude".
                Dim dot = n.IndexOf("."c)
                ' DataTable.Select filters the tag database. (0) takes the first match and throws
                ' if the name is missing.
                Dim row = funkce.MDXML.GetMetadataDatatable.Select(String.Format("TagClass='{0}' AND TagName='{1}'", n.Substring(0, dot), n.Substring(dot + 1)))(0)
                queue.Invoke(f, {row, Nothing, "x", Nothing})
            Next
            ' The queue keeps the order of the calls, one entry for each tag.
            Assert.Equal(names, funkce.SeznamZmen.Cast(Of PopisZmen).Select(Function(x) x.Nazev))
        End Using
    End Sub

    ''' <summary>A fresh window offers no commit (SaveChanges starts from the first listed photo).</summary>
    <Fact>
    Public Sub FreshWindowHasCommitDisabled()
        Using f = Shown()
            ' All three are disabled while no photo is listed.
            Assert.False(f.Commit_btn.Enabled)
            Assert.False(f.CommitChangesToolStripMenuItem.Enabled)
            Assert.False(f.ToolStripButton9.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FileSaveCommitsAsCommitDoes()
        S("AdvancedMode") = False
        Using f = Shown()
            Listed(f, "a.jpg")
            funkce.SeznamZmen.Add(New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "New", Nothing))
            ' SaveChanges writes through WPF: here each click ends where the commit handler calls it
            Dim commit = Assert.Throws(Of FileNotFoundException)(Sub() f.Commit_btn.PerformClick())
            Dim save = Assert.Throws(Of FileNotFoundException)(Sub() f.SaveToolStripMenuItem1.PerformClick())
            Assert.Equal(commit.FileName, save.FileName)
            ' The stack passes through the handler named ToolStripButton12_Click.
            Assert.Contains("Form1.ToolStripButton12_Click", save.StackTrace)
        End Using
    End Sub

    ''' <summary>Dropped photos and those opened by Ctrl+O reach the list the tools read (funkce.SeznamFotek).</summary>
    <Fact>
    Public Sub DroppedAndCtrlOPhotosReachThePhotoList()
        Dim c = TempFile(".jpg")
        Using f = Shown()
            ' notes.txt is left out; only the two image files reach the photo list, in drop order.
            Dim files = Listed(f, "a.jpg", "notes.txt", "b.png")
            Assert.Equal({files(0), files(2)}, funkce.SeznamFotek.Cast(Of String))
            ' c goes before it is read (reading goes through WPF)
            WritePhoto(c, 2, 2)
            ' The file is deleted right after the dialog is answered, before the program can read
            ' it.
            Answer(Sub(d)
                       ChooseFile(c)(d)
                       File.Delete(c)
                   End Sub)
            ' OnKeyUp is raised with Ctrl+O, which opens the file dialog through the shortcut
            ' handler.
            GetType(Form).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Control Or Keys.O)})
            Assert.Equal({files(0), files(2), c}, funkce.SeznamFotek.Cast(Of String))
            Assert.Equal("Photos selected: 3", f.Label6.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedPhotoOffTheList()
        Using f = Shown()
            Dim files = Listed(f, "a.jpg", "b.jpg", "c.jpg")
            ' The middle photo is selected, so the one removal can be seen by position.
            f.filelist.SelectedIndex = 1
            ' a list that keeps a selection when the selected photo goes (Mono's clears it): one click still takes one
            Dim keep As EventHandler = Sub() If f.filelist.SelectedIndex = -1 AndAlso f.filelist.Items.Count > 0 Then f.filelist.SelectedIndex = 0
            AddHandler f.filelist.SelectedIndexChanged, keep
            funkce.SeznamZmen.Add(New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "New", Nothing))
            ' Removes the selected photo, which is b.
            f.ToolStripButton9.PerformClick()
            RemoveHandler f.filelist.SelectedIndexChanged, keep
            Assert.Equal({files(0), files(2)}, f.filelist.Items.Cast(Of ComboboxItem_ex).Select(Function(x) x.Hodnota))
            Assert.Equal("Photos selected: 2", f.Label6.Text)
            ' With photos still listed, the queued change stays.
            Assert.Equal(1, funkce.SeznamZmen.Count)
            ' The first item is selected again before each removal, since the list may lose its
            ' selection when an item goes.
            f.filelist.SelectedIndex = 0
            f.RemoveToolStripMenuItem1.PerformClick()
            f.filelist.SelectedIndex = 0
            f.RemoveToolStripMenuItem1.PerformClick()
            ' the last photo takes the queue with it
            Assert.Equal(0, f.filelist.Items.Count)
            Assert.Equal(0, funkce.SeznamZmen.Count)
            Assert.False(f.ToolStripButton9.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAllAsksThenEmptiesListAndQueue()
        Using f = Shown()
            Listed(f, "a.jpg", "b.jpg")
            funkce.SeznamZmen.Add(New PopisZmen("315", "EXIF.Image.Artist", "String", "Old", "New", Nothing))
            ' No leaves both the list and the queue unchanged.
            Dim seen = Answer(Press("No"))
            f.ToolStripButton10.PerformClick()
            Assert.Single(seen)
            ' Message 36 takes the photo count as its argument, here 2.
            Assert.Contains(String.Format(funkce.MDXML.Get_MessagesByID(36), 2), seen(0))
            Assert.Equal(2, f.filelist.Items.Count)
            Assert.Equal(1, funkce.SeznamZmen.Count)
            seen = Answer(Press("Yes"))
            ' The menu item asks the same question as the toolbar button, and Yes empties
            ' everything.
            f.RemoveALLFromListToolStripMenuItem.PerformClick()
            Assert.Single(seen)
            Assert.Equal(0, f.filelist.Items.Count)
            Assert.Equal(0, funkce.SeznamZmen.Count)
            Assert.Equal(0, f.queue_list_xp.Items.Count)
            Assert.Empty(funkce.SeznamFotek)
            Assert.False(f.ToolStripButton9.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FilterBoxTurnsTheTagFilterOnAndOff()
        Using f = Shown()
            ' Opens the quick finder. Text typed in its box updates the main window's filter and
            ' status at once.
            f.ToolStripButton19.PerformClick()
            Dim finder = Application.OpenForms.OfType(Of quick_finder).Single
            Assert.True(finder.Visible)
            finder.TextBox1.Text = "GPS"
            Assert.Equal("Filter ON = 'GPS'", f.ToolStripButton19.ToolTipText)
            ' Messages 177 and 178 take the number of matching tags; no photo was read, so it is
            ' 0.
            Assert.Equal(String.Format(funkce.MDXML.Get_MessagesByID(177), 0), f.StatusBar.Text)
            finder.TextBox1.Text = ""
            Assert.Equal("Filter OFF", f.ToolStripButton19.ToolTipText)
            Assert.Equal(String.Format(funkce.MDXML.Get_MessagesByID(178), 0), f.StatusBar.Text)
        End Using
    End Sub

    <Fact>
    Public Sub QuickEditPanelUnfoldsAndFolds()
        Using f = Shown()
            ' Folded height is 180 and unfolded is 390; the button text flips between >> and <<.
            Assert.Equal(180, f.Expando3.Size.Height)
            f.ToolStripButton11.PerformClick()
            Assert.Equal(390, f.Expando3.Size.Height)
            Assert.True(f.GroupBox1.Visible)
            Assert.Equal("<<", f.ToolStripButton11.Text)
            f.ToolStripButton11.PerformClick()
            Assert.Equal(180, f.Expando3.Size.Height)
            Assert.False(f.GroupBox1.Visible)
            Assert.Equal(">>", f.ToolStripButton11.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PreviewSwitchesToActualSizeAndBackToFit()
        Using f = Shown()
            ' Actual size lets the picture keep its own size and the panel scroll; fit zooms it to
            ' fill the panel with no scrolling.
            f.ToolStripButton18.PerformClick()
            Assert.Equal(PictureBoxSizeMode.AutoSize, f.nahled.SizeMode)
            Assert.Equal(DockStyle.None, f.nahled.Dock)
            Assert.True(f.preview_panel.AutoScroll)
            f.ToolStripButton17.PerformClick()
            Assert.Equal(PictureBoxSizeMode.Zoom, f.nahled.SizeMode)
            Assert.Equal(DockStyle.Fill, f.nahled.Dock)
            Assert.False(f.preview_panel.AutoScroll)
        End Using
    End Sub

    ''' <summary>The write log (filled by a commit, which runs through WPF) saved as text, one tab per level.</summary>
    <Fact>
    Public Sub WriteLogIsSavedAsIndentedTextAndExpandsAndCollapses()
        Dim fn = TempFile(".txt")
        Using f = Shown()
            ' The tree is filled by hand, as a commit would fill it, with two levels under the
            ' first photo.
            Dim photo = f.tv.Nodes.Add("a.jpg")
            Dim tags = photo.Nodes.Add("Tags (OK: 1, errors: 1)")
            tags.Nodes.Add("Artist: OK")
            tags.Nodes.Add("Copyright: error")
            f.tv.Nodes.Add("b.jpg")
            ' One button expands every level and the other collapses them all, child nodes
            ' included.
            f.ToolStripButton2.PerformClick()
            Assert.True(photo.IsExpanded And tags.IsExpanded)
            f.ToolStripButton12.PerformClick()
            Assert.False(photo.IsExpanded Or tags.IsExpanded)
            Answer(ChooseFile(fn))
            ' Saves the log through the file dialog answered just above.
            f.ToolStripButton8.PerformClick()
        End Using
        Dim lines = File.ReadAllLines(fn)
        ' The first line is a header ending with the current short date and time. A blank line
        ' follows, then one line per node with one tab per depth.
        Assert.EndsWith(" log, " & Now.ToShortDateString & " " & Now.ToShortTimeString, lines(0))
        Assert.Equal({"", "a.jpg", vbTab & "Tags (OK: 1, errors: 1)", vbTab & vbTab & "Artist: OK", vbTab & vbTab & "Copyright: error", "b.jpg"}, lines.Skip(1))
    End Sub

    ''' <summary>Export of the tag list as text (the tags come from reading the photo, through WPF: here none).</summary>
    <Fact>
    Public Sub ExportWritesTheTagListAsText()
        Dim fn = TempFile(".txt")
        Using f = Shown()
            Listed(f, "a.jpg")
            ' Two windows: the export dialog confirmed with OK, then the file dialog.
            Dim seen = Answer(Press("OK"), ChooseFile(fn))
            f.ExportimportToolStripMenuItem.PerformClick()
            Assert.Equal(2, seen.Count)
            Assert.StartsWith("ExportImportDialog", seen(0))
            ' Message 13 followed by the path reports the saved file.
            Assert.Equal(funkce.MDXML.Get_MessagesByID(13) & fn, f.StatusBar.Text)
        End Using
        Dim product = Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyProductAttribute).Product
        ' With no tags read, the file holds only the header lines and the empty data markers.
        Assert.Equal({"Metadata of the file " & fn & " exported by " & product, "Fields are separated by semicolons (;).", "",
                      "----- start of data -----", "----- end of data -----"}, File.ReadAllLines(fn))  ' messages 8, 9, 10, 12, 11
        ' an XML export cancelled at its scope dialog writes no file
        Using f = Shown()
            Listed(f, "a.jpg")
            Dim xml = TempFile(".xml")
            ' Three answers: the export dialog, the file name, then Cancel at the scope dialog.
            Answer(Press("OK"), ChooseFile(xml), Press("Cancel"))
            f.ExportimportToolStripMenuItem.PerformClick()
            ' Message 53 reports the cancel, and no file is written.
            Assert.Equal(funkce.MDXML.Get_MessagesByID(53), f.StatusBar.Text)
            Assert.False(File.Exists(xml))
        End Using
    End Sub
End Class
