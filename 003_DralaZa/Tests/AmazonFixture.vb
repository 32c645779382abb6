Imports System.Net.Http
Imports System.Net.Sockets

''' <summary>
''' A local AWS server (moto_server) on 127.0.0.1 for the whole test run, with the settings that
''' point the SDK, the stand-ins and the EC2 metadata probe at it.
''' </summary>
Public Class AmazonFixture
    Implements IDisposable

    Private ReadOnly Server As Process
    Public ReadOnly Endpoint As String

    Public Sub New()
        Dim probe As New TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Endpoint = $"http://127.0.0.1:{port}"
        Dim start As New ProcessStartInfo("moto_server", $"-H 127.0.0.1 -p {port}") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        ' Small pages, so that paging is followed with a few objects.
        start.Environment("MOTO_S3_DEFAULT_MAX_KEYS") = "3"
        Try
            Server = Process.Start(start)
        Catch ex As ComponentModel.Win32Exception
            Throw New InvalidOperationException("moto_server is not installed: the AWS tests need it.", ex)
        End Try
        Server.BeginOutputReadLine()
        Server.BeginErrorReadLine()
        Environment.SetEnvironmentVariable("AWS_ENDPOINT_URL", Endpoint)
        Environment.SetEnvironmentVariable("AWS_EC2_METADATA_SERVICE_ENDPOINT", Endpoint)
        Environment.SetEnvironmentVariable("AWS_ACCESS_KEY_ID", "testing")
        Environment.SetEnvironmentVariable("AWS_SECRET_ACCESS_KEY", "testing")
        Using client As New HttpClient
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

    ''' <summary>
    ''' A client in eu-central-1: for eu-west-1 the SDK asks S3 for the legacy location EU, which
    ''' real S3 takes and the local server refuses.
    ''' </summary>
    Public ReadOnly Property Amazon As New AmazonClient(CType(AmazonProfiles.CreateProfile("tests", "testing", "testing", Global.Amazon.RegionEndpoint.EUCentral1), Global.Amazon.Runtime.CredentialManagement.CredentialProfile))

    ''' <summary>
    ''' Sends a raw request to the server, signed for the service in the credential scope it routes by.
    ''' </summary>
    Public Function Send(service As String, method As HttpMethod, path As String, body As String, Optional target As String = Nothing, Optional region As String = "us-east-1") As String
        Using client As New HttpClient, request As New HttpRequestMessage(method, Endpoint & path)
            request.Headers.TryAddWithoutValidation("Authorization", $"AWS4-HMAC-SHA256 Credential=testing/20260101/{region}/{service}/aws4_request, SignedHeaders=host, Signature=0")
            If target IsNot Nothing Then request.Headers.Add("X-Amz-Target", target)
            If body IsNot Nothing Then request.Content = New StringContent(body, System.Text.Encoding.UTF8, If(target Is Nothing, "text/xml", "application/x-amz-json-1.1"))
            Dim response = client.SendAsync(request).Result
            Dim text = response.Content.ReadAsStringAsync.Result
            If Not response.IsSuccessStatusCode Then Throw New HttpRequestException(text)
            Return text
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill(True)
        Server.WaitForExit()
    End Sub
End Class

<CollectionDefinition("Amazon")>
Public Class AmazonCollection
    Implements ICollectionFixture(Of AmazonFixture)
End Class
