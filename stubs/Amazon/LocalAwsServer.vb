' Starts the server that stands in for AWS here: moto_server (from Python's moto package, already
' on these machines) on 127.0.0.1 and a free port. AWS_ENDPOINT_URL points the AWS SDK and the
' stand-ins in this folder at it, and AWS_EC2_METADATA_SERVICE_ENDPOINT the EC2 metadata probe.
Imports System.Net
Imports System.Net.Sockets

Namespace LocalAws

    Public Class LocalAwsServer
        Implements IDisposable

        Private ReadOnly Server As Process
        Public ReadOnly Property Endpoint As String

        ''' <summary>
        ''' Settings are moto's own environment variables, such as MOTO_S3_DEFAULT_MAX_KEYS.
        ''' </summary>
        Public Sub New(Optional settings As IDictionary(Of String, String) = Nothing)
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            Endpoint = $"http://127.0.0.1:{port}"
            Dim start As New ProcessStartInfo("moto_server", $"-H 127.0.0.1 -p {port}") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            For Each setting In If(settings, New Dictionary(Of String, String))
                start.Environment(setting.Key) = setting.Value
            Next
            Try
                Server = Process.Start(start)
            Catch ex As ComponentModel.Win32Exception
                Throw New InvalidOperationException("moto_server (Python's moto package) is not installed.", ex)
            End Try
            Server.BeginOutputReadLine()
            Server.BeginErrorReadLine()
            Environment.SetEnvironmentVariable("AWS_ENDPOINT_URL", Endpoint)
            Environment.SetEnvironmentVariable("AWS_EC2_METADATA_SERVICE_ENDPOINT", Endpoint)
            Using client As New Http.HttpClient
                For i = 1 To 100
                    Try
                        client.GetAsync(Endpoint & "/moto-api/").Wait()
                        Exit For
                    Catch ex As Exception
                        Threading.Thread.Sleep(200)
                    End Try
                Next
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Kill(True)
            Server.WaitForExit()
        End Sub
    End Class

End Namespace
