' Stand-in for the AWSSDK.CertificateManager package, which no registry serves here: only the
' members the DralaZa library calls. It sends the service's real JSON 1.1 request
' (CertificateManager.ListCertificates, signed with Signature Version 4 for the client's region)
' to AWS_ENDPOINT_URL when set, else to https://acm.{region}.amazonaws.com, and reads the real
' JSON answer. Only the first page is read, as with one SDK call.

Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.Json
Imports System.Threading.Tasks
Imports Amazon.CertificateManager.Model
Imports Amazon.StandIn

Namespace Amazon.CertificateManager

    ''' <summary>An error answer from ACM: status, error code and the service's message.</summary>
    Public Class AmazonCertificateManagerException
        Inherits Amazon.Runtime.AmazonServiceException

        Public Sub New(message As String, errorCode As String, statusCode As HttpStatusCode)
            MyBase.New(message, Amazon.Runtime.ErrorType.Unknown, errorCode, Nothing, statusCode)
        End Sub
    End Class

    Public Class AmazonCertificateManagerClient

        Private Const SigningService As String = "acm"
        Private Const JsonContentType As String = "application/x-amz-json-1.1"

        Private ReadOnly _credentials As Amazon.Runtime.AWSCredentials
        Private ReadOnly _region As String

        Public Sub New(credentials As Amazon.Runtime.AWSCredentials, region As Amazon.RegionEndpoint)
            _credentials = credentials
            _region = region.SystemName
        End Sub

        ''' <summary>POST / with X-Amz-Target CertificateManager.ListCertificates and body "{}".</summary>
        Public Async Function ListCertificatesAsync(request As ListCertificatesRequest) As Task(Of ListCertificatesResponse)
            Dim uri As New Uri(AwsHttp.Endpoint($"https://acm.{_region}.amazonaws.com") & "/")
            Dim response = Await AwsHttp.SendAsync(HttpMethod.Post, uri, Encoding.UTF8.GetBytes("{}"), JsonContentType, "CertificateManager.ListCertificates",
                                                   _credentials, _region, SigningService).ConfigureAwait(False)
            If Not response.IsSuccess Then Throw ErrorFrom(response)
            Dim result As New ListCertificatesResponse()
            Using doc = JsonDocument.Parse(response.Body)
                Dim list As JsonElement
                If doc.RootElement.TryGetProperty("CertificateSummaryList", list) Then
                    For Each item In list.EnumerateArray()
                        result.CertificateSummaryList.Add(New CertificateSummary With {
                            .DomainName = Text(item, "DomainName"),
                            .Status = Text(item, "Status"),
                            .Type = Text(item, "Type"),
                            .IssuedAt = EpochDate(item, "IssuedAt"),
                            .NotAfter = EpochDate(item, "NotAfter")
                        })
                    Next
                End If
            End Using
            Return result
        End Function

        ' {"__type": "ResourceNotFoundException", "message": "..."}; "__type" may carry a "prefix#" before it.
        Private Shared Function ErrorFrom(response As AwsHttpResponse) As AmazonCertificateManagerException
            Dim code As String = Nothing
            Dim message As String = Nothing
            Try
                Using doc = JsonDocument.Parse(response.Body)
                    code = Text(doc.RootElement, "__type")
                    message = If(Text(doc.RootElement, "message"), Text(doc.RootElement, "Message"))
                End Using
            Catch ex As JsonException
                ' Not JSON: keep the raw body as the message.
            End Try
            If code IsNot Nothing Then code = code.Substring(code.LastIndexOf("#"c) + 1)
            If String.IsNullOrEmpty(message) Then message = If(String.IsNullOrWhiteSpace(response.Body), response.StatusCode.ToString(), response.Body)
            Return New AmazonCertificateManagerException($"ACM error {CInt(response.StatusCode)} ({If(code, response.StatusCode.ToString())}): {message}",
                                                         code, response.StatusCode)
        End Function

        Private Shared Function Text(obj As JsonElement, name As String) As String
            Dim value As JsonElement
            If obj.TryGetProperty(name, value) Then Return value.GetString()
            Return Nothing
        End Function

        ' Epoch seconds (possibly fractional) as a UTC Date; missing or null gives Date's default.
        Private Shared Function EpochDate(obj As JsonElement, name As String) As Date
            Dim value As JsonElement
            If Not obj.TryGetProperty(name, value) OrElse value.ValueKind <> JsonValueKind.Number Then Return Nothing
            Return DateTimeOffset.FromUnixTimeMilliseconds(CLng(Math.Round(value.GetDouble() * 1000.0))).UtcDateTime
        End Function

    End Class

End Namespace

Namespace Amazon.CertificateManager.Model

    Public Class ListCertificatesRequest
    End Class

    Public Class ListCertificatesResponse
        Public Property CertificateSummaryList As New List(Of CertificateSummary)
    End Class

    Public Class CertificateSummary
        Public Property DomainName As String
        ''' <summary>The service's text, e.g. "ISSUED" or "PENDING_VALIDATION".</summary>
        Public Property Status As String
        ''' <summary>The service's text, e.g. "IMPORTED" or "AMAZON_ISSUED".</summary>
        Public Property Type As String
        ''' <summary>UTC; Date's default when the service sent none.</summary>
        Public Property IssuedAt As Date
        ''' <summary>UTC; Date's default when the service sent none.</summary>
        Public Property NotAfter As Date
    End Class

End Namespace
