' Extension methods on Uri for blocking HTTP access, each waiting on the task's Result. Most
' request helpers end in the private DownloadBytes overload that takes HttpClientOptions. That
' overload calls GetResponse to build and send the request, record it in SessionInformation and
' turn send failures and non-success statuses into exceptions. Without a progress object the whole
' body is read at once; with one it is streamed in 8 KB chunks and reported after each read.
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.CompilerServices


Public Module ExtensionesDeUri

#Region "HTTP"
  <Extension()>
  Public Function HttpGet(uri As Uri, Optional authHeader As String = Nothing) As String
    Return DownloadBytes(uri, authHeader, HttpMethod.Get).GetString
  End Function

  <Extension()>
  Public Function HttpDelete(uri As Uri, Optional authHeader As String = Nothing) As String
    Return DownloadBytes(uri, authHeader, HttpMethod.Delete).GetString
  End Function

  <Extension()>
  Public Function HttpPut(uri As Uri, content As String, Optional mime As MimeType = MimeType.text, Optional authHeader As String = Nothing) As String
    ' The string is wrapped as HttpContent with the given MIME type and then sent through the
    ' HttpContent overload.
    Return uri.HttpPut(content.ToStringContent(mime, Nothing), authHeader)
  End Function

  <Extension()>
  Public Function HttpPost(uri As Uri, content As String, Optional mime As MimeType = MimeType.text, Optional authHeader As String = Nothing) As String
    Return uri.HttpPost(content.ToStringContent(mime, Nothing), authHeader)
  End Function

  <Extension()>
  Public Function HttpPut(uri As Uri, content As HttpContent, Optional authHeader As String = Nothing) As String
    Return DownloadBytes(uri, New HttpClientOptions With {.AuthorizationHeader = authHeader, .PostContent = content, .Method = HttpMethod.Put}).GetString
  End Function

  <Extension()>
  Public Function HttpPost(uri As Uri, content As HttpContent, Optional authHeader As String = Nothing) As String
    Return DownloadBytes(uri, New HttpClientOptions With {.AuthorizationHeader = authHeader, .PostContent = content, .Method = HttpMethod.Post}).GetString
  End Function

#End Region

#Region "Descargar Bytes"



  <Extension()>
  Public Function DownloadString(uri As Uri, Optional msTimeout As Integer = 0) As String
    Return uri.DownloadBytes(msTimeout).GetString
  End Function

  <Extension()>
  Public Function DownloadString(uri As Uri, headers As Dictionary(Of String, String)) As String
    Return uri.DownloadBytes(0, headers).GetString
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri, timeout As TimeSpan) As Byte()
    ' The TimeSpan becomes whole milliseconds through ToInt, so 2.5 seconds is passed on as 2500.
    Return uri.DownloadBytes(timeout.TotalMilliseconds.ToInt)
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri, authHeader As String, Optional method As HttpMethod = Nothing) As Byte()
    ' An omitted method means GET, so passing only an authorization header issues a GET request.
    If method Is Nothing Then method = HttpMethod.Get
    Return DownloadBytes(uri, New HttpClientOptions() With {.AuthorizationHeader = authHeader, .Method = method})
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri) As Byte()
    Return uri.DownloadBytes(0)
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri, msTimeout As Integer) As Byte()
    Dim headers As Dictionary(Of String, String) = Nothing
    Return uri.DownloadBytes(msTimeout, headers)
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri, msTimeout As Integer, headers As Dictionary(Of String, String)) As Byte()
    ' The options carry only the timeout, and no progress object is passed, so the body is read in
    ' one piece.
    Return uri.DownloadBytes(New HttpClientOptions(msTimeout, Nothing), headers, Nothing)
  End Function

  <Extension()>
  Public Function DownloadBytes(uri As Uri, progress As DownloadProgress) As Byte()
    ' With a progress object only the headers are awaited before returning, so the body can be
    ' streamed as it arrives. Without one, the client buffers the whole content first.
    Return uri.DownloadBytes(New HttpClientOptions(If(progress Is Nothing, HttpCompletionOption.ResponseContentRead, HttpCompletionOption.ResponseHeadersRead), Nothing), Nothing, progress)
  End Function

  <Extension()>
  Private Function DownloadBytes(uri As Uri, options As HttpClientOptions) As Byte()
    Return uri.DownloadBytes(options, Nothing, Nothing)
  End Function

  <Extension()>
  Private Function DownloadBytes(uri As Uri, options As HttpClientOptions, headers As Dictionary(Of String, String), progress As DownloadProgress) As Byte()
    ' t0 first times the header phase and is reset before the body loop, so the two logged
    ' durations do not overlap.
    Dim t0 = Date.Now
    If progress IsNot Nothing Then progress.WriteLog($"Inicio descarga {uri.ToString}")
    ' The response is disposed here because GetResponse hands ownership to the caller on success.
    Using resp = uri.GetResponse(options, headers)
      If progress Is Nothing Then
        Return resp.Content.ReadAsByteArrayAsync.Result
      Else
        ' The length is nullable and stays Nothing when the server sends no Content-Length header.
        progress.ContentLength = resp.Content.Headers.ContentLength
        If progress IsNot Nothing Then progress.WriteLog($"Descargada cabecera HTTP (Content-Length={progress.ContentLength}) ({t0.MilisecondsElapsed} ms.)")
        t0 = Date.Now
        Using stream = resp.Content.ReadAsStreamAsync.Result
          Using ms = New IO.MemoryStream
            ' bytesLeidos starts at -1 so the loop runs at least once. The loop ends when Read
            ' returns 0, and that last pass writes and reports a zero-byte chunk with an unchanged
            ' total.
            Dim bytesCopiados As Long = 0, buffer(8191) As Byte, bytesLeidos = -1
            Do While bytesLeidos <> 0
              bytesLeidos = stream.Read(buffer, 0, buffer.Length)
              ms.Write(buffer, 0, bytesLeidos)
              bytesCopiados += bytesLeidos
              progress.Report(bytesCopiados)
            Loop
            ' Megabytes use 1048576 bytes each, so 5,242,880 bytes are logged as 5.0 Mb.
            Dim mb = bytesCopiados.Divide(1048576.0)
            If progress IsNot Nothing Then progress.WriteLog($"Descarga finalizada ({Math.Round(mb, 1)} Mb.)")
            If progress IsNot Nothing Then progress.WriteLog($"Tiempo descarga: {Math.Round(t0.SecondsElapsed(2), 1)} s. ({Math.Round(mb.Divide(t0.SecondsElapsed(2)), 2)} Mb/s)")
            Return ms.ToArray
          End Using
        End Using
      End If
    End Using
  End Function

#End Region

  ''' <summary>
  ''' The path appended to the address, one slash between them.
  ''' </summary>
  <Extension()>
  Public Function CombineUrl(uri As Uri, path As String) As Uri
    Return New Uri(uri.ToString.TrimEnd("/"c) & "/" & path.TrimStart("/"c))
  End Function

  <Extension()>
  Private Function GetResponse(uri As Uri, options As HttpClientOptions, headers As Dictionary(Of String, String)) As HttpResponseMessage
    ' Credentials set in the options are used first; otherwise the ones registered for the URI's
    ' host are used to obtain the client.
    Dim client = options.Credentials.IfIsNull(Of ICredentials)(uri.ActualCredentials).HttpClient
    Using request = New HttpRequestMessage(options.Method, uri.ToString)
      If options.AuthorizationHeader IsNot Nothing Then request.Headers.Add("Authorization", options.AuthorizationHeader)
      ' Extra headers from the dictionary are added after the fixed User-Agent. A null dictionary
      ' adds none.
      request.Headers.Add("User-Agent", "Sydadex")
      For Each h In headers.EmptyIfNull
        request.Headers.Add(h.Key, h.Value)
      Next
      request.Content = options.PostContent
      ' The download is registered before sending and stopped in Finally, so its record is closed
      ' whether the send succeeds or throws.
      Dim uridownloaded = SessionInformation.Add(New UriDownloadedInformation(uri))
      Dim respuesta As HttpResponseMessage
      Try
        respuesta = client.SendAsync(request, options.CompletionOption, options.CancellationToken).Result
      Catch ex As Exception
        ' A send failure, including one that surfaces through Result, is rethrown as
        ' DownloadingException with the URI and the failure message.
        Throw New DownloadingException($"Ha ocurrido un problema al descargar '{uri}' ({ex.Message})", ex.RelevantException)
      Finally
        uridownloaded.Stop()
      End Try
      ' A non-success status code disposes the response and throws instead of returning it. On
      ' success the caller owns the response and must dispose it.
      If Not respuesta.IsSuccessStatusCode Then
        Using respuesta
          Throw respuesta.Exception
        End Using
      End If
      Return respuesta
    End Using
  End Function


  <Extension()>
  Public Function ActualCredentials(uri As Uri) As NetworkCredential
    ' Returns the credential registered for the URI's host. When no provider is set or the host is
    ' absent, it returns Nothing.
    Return If(Globals.CredentialsProvider?.ContainsKey(uri.Host), Globals.CredentialsProvider(uri.Host), Nothing)
  End Function

  <Extension()>
  Public Function DownloadSize(uri As Uri) As Long
    ' Only the headers are awaited, so the body is not read. A missing Content-Length yields 0.
    Dim options = New HttpClientOptions(HttpCompletionOption.ResponseHeadersRead, Nothing)
    Using resp = uri.GetResponse(options, Nothing)
      Return If(resp.Content.Headers.ContentLength, 0)
    End Using
  End Function

  <Extension()>
  Public Function TrySydadexDeserialize(Of T)(uri As Uri) As T
    ' Any failure, whether in the download or in deserialization, yields the default of T instead
    ' of an exception.
    Try
      Return uri.DownloadString(0).SydadexDeserialize(Of T)
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  <Extension()>
  Public Function TryStatusCode(uri As Uri) As HttpStatusCode
    Return [Try](Function() uri.StatusCode, HttpStatusCode.ServiceUnavailable)
  End Function


  <Extension()>
  Public Function StatusCode(uri As Uri) As HttpStatusCode
    ' This uses a fresh client with no credentials or extra headers. Unlike GetResponse it returns
    ' non-success codes instead of throwing, and it reads only the headers.
    Using httpClient As New System.Net.Http.HttpClient
      Using response As System.Net.Http.HttpResponseMessage = httpClient.GetAsync(uri.ToString, HttpCompletionOption.ResponseHeadersRead).Result
        Return response.StatusCode
      End Using
    End Using
  End Function


End Module
