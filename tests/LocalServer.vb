Imports System.Net
Imports System.Threading

''' <summary>A server on 127.0.0.1 for the tests: answers every GET with one body, or 404 when it has none.</summary>
Public Class LocalServer
    Implements IDisposable

    Private ReadOnly listener As New HttpListener
    Private closed As Boolean
    Public ReadOnly Property Url As String
    Public Property Body As Byte()
    ''' <summary>Sends the body chunked, with no Content-Length.</summary>
    Public Property Chunked As Boolean
    Public ReadOnly Property Requests As New List(Of String)

    Public Sub New(Optional body As Byte() = Nothing)
        Me.Body = body
        Dim port As Integer = New Random().Next(20000, 60000)
        Url = String.Format("http://127.0.0.1:{0}/", port)
        listener.Prefixes.Add(Url)
        listener.Start()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        ' Mono's listener still says IsListening once closed
        While Not closed
            Try
                Dim ctx = listener.GetContext()
                Requests.Add(ctx.Request.RawUrl)
                If Body Is Nothing Then
                    ctx.Response.StatusCode = 404
                Else
                    If Chunked Then ctx.Response.SendChunked = True Else ctx.Response.ContentLength64 = Body.Length
                    ctx.Response.OutputStream.Write(Body, 0, Body.Length)
                End If
                ctx.Response.Close()
            Catch
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closed = True
        listener.Close()
    End Sub
End Class
