Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Dialogs answered by a timer as the user would, within a watch that each test with dialogs
''' opens (Using Dialogs.Watched()): when it ends, the timers are gone, and a dialog that nobody
''' answered, or an answer that failed, fails the test instead of blocking the run.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    ''' <summary>How long a dialog may wait for an answer (milliseconds).</summary>
    Private Const Patience As Integer = 10000
    Private Shared ReadOnly waiting As New List(Of Timer)
    Private Shared ReadOnly problems As New List(Of String)

    Private Sub New()
    End Sub

    Public Shared Function Watched() As IDisposable
        ' Mono's stand-in browser keeps one flag for all WebBrowser controls and clears it when any
        ' of them shuts down; a browser an earlier test left undisposed (flickr_upload does not
        ' dispose its sign-in dialog) would be finalized at some garbage collection, perhaps while
        ' a window is being built, whose browser would then have no navigation. Finalized now.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        problems.Clear()
        Dim opened As New Dictionary(Of Form, Date)
        Dim watch As New Timer With {.Interval = 500}
        AddHandler watch.Tick, Sub()
                                   For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                                       If Not opened.ContainsKey(d) Then opened(d) = Date.Now
                                       If (Date.Now - opened(d)).TotalMilliseconds > Patience Then
                                           problems.Add("Nobody answered " & d.GetType.Name & ": " & String.Join(" | ", Texts(d)))
                                           d.Close()
                                       End If
                                   Next
                               End Sub
        waiting.Add(watch)
        watch.Start()
        Return New Dialogs
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t In waiting
            t.Dispose()
        Next
        waiting.Clear()
        If problems.Count > 0 Then Throw New InvalidOperationException(String.Join(vbLf, problems))
    End Sub

    ''' <summary>
    ''' Acts on the windows that open next (one action per window, in order), as the user does;
    ''' the list gets each window's type and text.
    ''' </summary>
    Public Shared Function Answer(ParamArray acts As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        AnswerFrom(0, acts, seen)
        Return seen
    End Function

    Private Shared Sub AnswerFrom(i As Integer, acts As Action(Of Form)(), seen As List(Of String))
        If i = acts.Length Then Return
        Dim before = Application.OpenForms.Cast(Of Form).ToList
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso Not before.Contains(x))
                               If d Is Nothing Then Return
                               t.Dispose()
                               waiting.Remove(t)
                               seen.Add(d.GetType.Name & ": " & String.Join(" | ", Texts(d)))
                               AnswerFrom(i + 1, acts, seen)
                               ' an error thrown here would leave Mono's modal loop half-way
                               Try
                                   acts(i)(d)
                               Catch ex As Exception
                                   problems.Add("Answering " & d.GetType.Name & ": " & ex.ToString)
                                   d.Close()
                               End Try
                           End Sub
        waiting.Add(t)
        t.Start()
    End Sub

    Public Shared Function Texts(c As Control) As IEnumerable(Of String)
        ' Mono's message box draws its text itself
        Dim msg = c.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim own = If(msg Is Nothing, {c.Text}, {c.Text, CStr(msg.GetValue(c))})
        Return own.Concat(c.Controls.Cast(Of Control).Where(Function(x) TypeOf x Is Label).Select(Function(x) x.Text))
    End Function

    ''' <summary>Clicks the button with this text (Yes, No, OK, Cancel ...), or closes the window if it has none.</summary>
    Public Shared Function Press(text As String) As Action(Of Form)
        Return Sub(d)
                   Dim b = Buttons(d).FirstOrDefault(Function(x) x.Text = text)
                   If b Is Nothing Then d.Close() Else b.PerformClick()
               End Sub
    End Function

    Private Shared Function Buttons(c As Control) As IEnumerable(Of Button)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is Button, {DirectCast(x, Button)}, Buttons(x)))
    End Function

    ''' <summary>Types the file name into Mono's file dialog and presses Open / Save.</summary>
    Public Shared Function ChooseFile(fn As String) As Action(Of Form)
        Return Sub(d)
                   If TypeOf d.ActiveControl Is ComboBox Then d.ActiveControl.Text = fn
                   If d.AcceptButton Is Nothing Then d.Close() Else DirectCast(d.AcceptButton, Button).PerformClick()
               End Sub
    End Function
End Class
