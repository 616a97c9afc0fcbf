Imports System.Windows.Forms
Imports Xunit.Abstractions

<Assembly: TestFramework("Tests.TestRun", "Tests")>

''' <summary>
''' What the whole test run shares, set up once before any test class, whatever their order:
''' its own user settings (My.Settings.Save of one run is not read by the next), the new-tag
''' dialog loaded before anything can fail to load Metadata, and window errors that fail the test.
''' </summary>
Public Class TestRun
    Inherits Xunit.Sdk.XunitTestFramework

    Private Shared ReadOnly SettingsHome As String = Path.Combine(Path.GetTempPath, "Tests-settings-" & Path.GetRandomFileName)

    Public Sub New(sink As IMessageSink)
        MyBase.New(sink)
        ' Mono keeps user.config under LocalApplicationData, which is XDG_DATA_HOME
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", SettingsHome)
        ' Mono's file dialogs open in the folder they last showed (~/.mono/mwf_config), which may be gone: here the temp folder
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig")?.GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", Path.GetTempPath})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Directory.Exists(SettingsHome) Then Directory.Delete(SettingsHome, True)
        ' NewExifTag has a field of type Metadata. Under Mono its class loads only while Metadata has
        ' not failed to load yet, and the panorama dialog's reading of a photo makes it fail.
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(EXIFeditor.NewExifTag).TypeHandle)
        ' Mono hands an error in a window's event (its Load among them) to Application.ThreadException,
        ' and without a handler ends the application (every window closes, the next dialog returns
        ' at once): the error goes on to the test that caused it instead.
        AddHandler Application.ThreadException, Sub(s, e) Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.Exception).Throw()
    End Sub
End Class
