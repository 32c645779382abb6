Imports System.Net.Http

''' <summary>
''' The local AWS server for the whole test run.
''' </summary>
Public Class AmazonFixture
    Implements IDisposable

    Private ReadOnly Server As New LocalAws.LocalAwsServer(New Dictionary(Of String, String) From {{"MOTO_S3_DEFAULT_MAX_KEYS", "3"}})

    Public Sub New()
        ' Small pages above, so that paging is followed with a few objects; keys for the EC2 profile.
        Environment.SetEnvironmentVariable("AWS_ACCESS_KEY_ID", "testing")
        Environment.SetEnvironmentVariable("AWS_SECRET_ACCESS_KEY", "testing")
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
        Using client As New HttpClient, request As New HttpRequestMessage(method, Server.Endpoint & path)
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
        Server.Dispose()
    End Sub
End Class

<CollectionDefinition("Amazon")>
Public Class AmazonCollection
    Implements ICollectionFixture(Of AmazonFixture)
End Class
