Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' An HTTP listener on 127.0.0.1, on a free port, answering each request with the handler.
''' </summary>
Public Class LocalHttpServer
    Implements IDisposable

    Private ReadOnly Listener As New HttpListener
    Public ReadOnly Property Port As Integer

    Public Sub New(handler As Action(Of HttpListenerContext), Optional scheme As AuthenticationSchemes = AuthenticationSchemes.Anonymous)
        ' The port is chosen first because the prefix must name a concrete port.
        Port = FreePort()
        Listener.Prefixes.Add($"http://127.0.0.1:{Port}/")
        Listener.AuthenticationSchemes = scheme
        Listener.Start()
        ' The accept loop runs on the thread pool, so the constructor returns once the listener
        ' has started.
        Task.Run(Sub()
                     Do While Listener.IsListening
                         Dim context As HttpListenerContext
                         Try
                             ' GetContext blocks until a request arrives; once Dispose closes the
                             ' listener it throws, and that ends the loop.
                             context = Listener.GetContext
                         Catch ex As Exception
                             Exit Do
                         End Try
                         ' Each request runs on its own task, so a slow handler does not hold up
                         ' the next request.
                         Task.Run(Sub()
                                      Try
                                          handler(context)
                                      Finally
                                          ' Closing in Finally ends the response even when the
                                          ' handler throws; errors from closing, such as an
                                          ' already closed listener, are ignored.
                                          Try
                                              context.Response.Close()
                                          Catch
                                          End Try
                                      End Try
                                  End Sub)
                     Loop
                 End Sub)
    End Sub

    Public Function Address(Optional path As String = "") As Uri
        Return New Uri($"http://127.0.0.1:{Port}/{path}")
    End Function

    ''' <summary>
    ''' Binding to port 0 lets the system pick a free port; the probe is stopped at once, so the
    ''' port is only known free at that moment.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim result = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return result
    End Function

    Public Shared Sub Answer(context As HttpListenerContext, text As String, Optional status As Integer = 200)
        Dim bytes = System.Text.Encoding.UTF8.GetBytes(text)
        context.Response.StatusCode = status
        ' The length counts UTF-8 bytes, not characters, and is set before any output is written.
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Close()
    End Sub
End Class
