Imports System.Net
Imports System.Net.Http
Imports System.Threading

Public Class HttpTests

    Private Shared Function Echo() As LocalHttpServer
        ' The handler answers with six fields joined by '|': method, content type, body,
        ' Authorization, user agent and X-Extra; a header that was not sent interpolates as an
        ' empty string, leaving two bars side by side.
        Return New LocalHttpServer(Sub(c)
                                       Dim body = New IO.StreamReader(c.Request.InputStream).ReadToEnd
                                       LocalHttpServer.Answer(c, $"{c.Request.HttpMethod}|{c.Request.ContentType}|{body}|{c.Request.Headers("Authorization")}|{c.Request.UserAgent}|{c.Request.Headers("X-Extra")}")
                                   End Sub)
    End Function

    <Fact>
    Public Sub HttpVerbsSendMethodBodyTypeAndAuthorization()
        Using server = Echo()
            Dim uri = server.Address("x")
            ' A GET carries no body, so content type and body stay empty; every request is
            ' expected to send the user agent Sydadex.
            Assert.Equal("GET|||Bearer t|Sydadex|", uri.HttpGet("Bearer t"))
            ' The content type is the Description of MimeType.json, and ToStringContent falls back
            ' to UTF-8, which adds the charset parameter.
            Assert.Equal("POST|application/json; charset=utf-8|{""a"":1}|Bearer t|Sydadex|", uri.HttpPost("{""a"":1}", MimeType.json, "Bearer t"))
            ' With no MIME type and no authorization argument the body goes as text/plain and the
            ' Authorization field stays empty.
            Assert.Equal("PUT|text/plain; charset=utf-8|hola||Sydadex|", uri.HttpPut("hola"))
            Assert.Equal("DELETE|||Basic b|Sydadex|", uri.HttpDelete("Basic b"))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadsSendExtraHeadersAndAreRecordedInTheSession()
        Using server = Echo()
            Dim uri = server.Address("headers")
            Assert.Equal("GET||||Sydadex|uno", uri.DownloadString(New Dictionary(Of String, String) From {{"X-Extra", "uno"}}))
            ' Items is shared by every test in the process, so the record is found by its URI; a
            ' non-null Elapsed shows Stop ran after the download.
            Dim record = SessionInformation.Items.OfType(Of UriDownloadedInformation).Last(Function(i) i.Uri = uri)
            Assert.NotNull(record.Elapsed)
        End Using
    End Sub

    <Fact>
    Public Sub FailuresEndInDownloadingExceptionOrThrowTheStatus()
        Using server = New LocalHttpServer(Sub(c)
                                               If c.Request.Url.AbsolutePath = "/slow" Then Thread.Sleep(3000)
                                               LocalHttpServer.Answer(c, "missing", 404)
                                           End Sub)
            Dim slow = server.Address("slow")
            ' A 300 ms limit against the handler's 3000 ms sleep makes the request time out, and
            ' the message must name the URI.
            Dim timeout = Assert.Throws(Of DownloadingException)(Function() slow.DownloadString(300))
            Assert.Contains(slow.ToString, timeout.Message)
            ' A 404 is not wrapped in DownloadingException: it arrives as an HttpRequestException
            ' whose StatusCode is NotFound, and the StatusCode extension reads the same status
            ' without throwing.
            Dim status = Assert.Throws(Of HttpRequestException)(Function() server.Address("missing").DownloadBytes())
            Assert.Equal(HttpStatusCode.NotFound, status.StatusCode)
            Assert.Equal(HttpStatusCode.NotFound, server.Address("missing").StatusCode)
        End Using
        ' FreePort stops its probe listener, so nothing is expected to listen on that port and the
        ' connection is refused.
        Dim refused = New Uri($"http://127.0.0.1:{LocalHttpServer.FreePort}/")
        Assert.Throws(Of DownloadingException)(Function() refused.DownloadBytes())
        ' With no response at all, TryStatusCode is expected to give ServiceUnavailable instead of
        ' throwing.
        Assert.Equal(HttpStatusCode.ServiceUnavailable, refused.TryStatusCode)
    End Sub

    Private Class LogLines
        Implements SimpleLog
        Public ReadOnly Lines As New List(Of String)
        Public Sub WriteLog(text As String) Implements SimpleLog.WriteLog
            Lines.Add(text)
        End Sub
    End Class

    <Fact>
    Public Sub DownloadWithProgressReportsBytesAndLogs()
        ' i Mod 251 keeps every value within a byte (0 to 250) in a repeating pattern, so lost or
        ' reordered bytes break the equality below.
        Dim body = Enumerable.Range(0, 990000).Select(Function(i) CByte(i Mod 251)).ToArray
        Using server = New LocalHttpServer(Sub(c)
                                               ' Setting ContentLength64 is what lets the client
                                               ' report 990000 in ContentLength and in the log.
                                               c.Response.ContentLength64 = body.Length
                                               c.Response.OutputStream.Write(body, 0, body.Length)
                                           End Sub)
            Dim reported As New List(Of Long), log As New LogLines
            Dim progress As New DownloadProgress(Sub(b) reported.Add(b), log)
            Assert.Equal(body, server.Address("file").DownloadBytes(progress))
            Assert.Equal(990000L, progress.ContentLength)
            Assert.Equal(990000L, reported.Last)
            ' More than one report shows progress arrives during the transfer, not only at its
            ' end.
            Assert.True(reported.Count > 1)
            Assert.Equal(4, log.Lines.Count)
            Assert.Contains("Content-Length=990000", log.Lines(1))
            Assert.Equal("Descarga finalizada (0.9 Mb.)", log.Lines(2))
            Assert.Equal(990000L, server.Address("file").DownloadSize)
        End Using
    End Sub

    <Fact>
    Public Sub CredentialsRegisteredForTheHostAreSent()
        Using server = New LocalHttpServer(Sub(c)
                                               Dim identity = CType(c.User.Identity, HttpListenerBasicIdentity)
                                               LocalHttpServer.Answer(c, $"{identity.Name}:{identity.Password}")
                                           End Sub, AuthenticationSchemes.Basic)
            Globals.CredentialsProvider = New Dictionary(Of String, NetworkCredential) From {{"127.0.0.1", New NetworkCredential("ana", "secreto")}}
            Try
                Assert.Equal("ana:secreto", server.Address("private").DownloadString)
            Finally
                Globals.CredentialsProvider = Nothing
            End Try
        End Using
    End Sub

End Class
