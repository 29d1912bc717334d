' Stand-in for the music site that FormInternet's connection check fetches: an HttpListener at
' the port it is given, that the program reaches at 127.0.0.1 through the http_proxy setting.
' Mono's HttpListener takes a request for another host (the site's, sent through a proxy) only
' on a wildcard prefix. It answers 200 with a short page for "/", and 404 for a path it doesn't
' have.
Imports System.Net
Imports System.Text

Public Class MusicSite
    Private ReadOnly listener As New HttpListener

    Public Sub New(port As Integer)
        listener.Prefixes.Add("http://*:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Answer(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf Answer, Nothing)
        Catch ex As ObjectDisposedException
            Return
        Catch ex As HttpListenerException
            Return
        End Try
        Dim found As Boolean = context.Request.Url.AbsolutePath = "/"
        Dim body As Byte() = Encoding.UTF8.GetBytes(If(found, "<html><body><h1>Music site</h1></body></html>", "Not found"))
        context.Response.StatusCode = If(found, 200, 404)
        context.Response.ContentType = "text/html"
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub
End Class

Public Module MusicSiteMain
    ' Usage: Stubs.exe PORT. Serves until the process is ended.
    Public Sub Main(args As String())
        Dim site As New MusicSite(Integer.Parse(args(0)))
        site.Start()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
