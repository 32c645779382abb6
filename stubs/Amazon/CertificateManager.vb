' Stand-in for the AWSSDK.CertificateManager package, which no registry serves here: only the
' members the DralaZa library calls. It sends the service's real JSON 1.1 request
' (CertificateManager.ListCertificates, signed with Signature Version 4 for the client's region)
' to AWS_ENDPOINT_URL when set, else to https://acm.{region}.amazonaws.com, and reads the real
' JSON answer. Only the first page is read, as with one SDK call.
Option Strict Off
Option Explicit On

Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.Json
Imports System.Threading
Imports System.Threading.Tasks
Imports Amazon.CertificateManager.Model
Imports Amazon.StandIn

Namespace Amazon.CertificateManager

    ''' <summary>An error answer from ACM: status, error code and the service's message.</summary>
    Public Class AmazonCertificateManagerException
        Inherits Amazon.Runtime.AmazonServiceException

        Public Sub New(message As String, errorCode As String, requestId As String, statusCode As HttpStatusCode)
            MyBase.New(message, Amazon.Runtime.ErrorType.Unknown, errorCode, requestId, statusCode)
        End Sub
    End Class

    Public Class AmazonCertificateManagerClient
        Implements IDisposable

        Private Const SigningService As String = "acm"
        Private Const JsonContentType As String = "application/x-amz-json-1.1"

        Private ReadOnly _credentials As Amazon.Runtime.AWSCredentials
        Private ReadOnly _region As String

        Public Sub New(credentials As Amazon.Runtime.AWSCredentials, region As Amazon.RegionEndpoint)
            If region Is Nothing Then Throw New ArgumentNullException(NameOf(region))
            _credentials = credentials
            _region = region.SystemName
        End Sub

        ''' <summary>POST / with X-Amz-Target CertificateManager.ListCertificates and body "{}".</summary>
        Public Async Function ListCertificatesAsync(request As ListCertificatesRequest,
                                                    Optional cancellationToken As CancellationToken = Nothing) As Task(Of ListCertificatesResponse)
            Dim root = Await CallAsync("ListCertificates", "{}", cancellationToken).ConfigureAwait(False)
            Dim result As New ListCertificatesResponse()
            Dim list As JsonElement
            If root.ValueKind = JsonValueKind.Object AndAlso root.TryGetProperty("CertificateSummaryList", list) AndAlso
               list.ValueKind = JsonValueKind.Array Then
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
            Return result
        End Function

        Private Async Function CallAsync(operation As String, body As String, cancellationToken As CancellationToken) As Task(Of JsonElement)
            Dim uri As New Uri(AwsHttp.Endpoint($"https://acm.{_region}.amazonaws.com") & "/")
            Dim headers As New Dictionary(Of String, String) From {{"X-Amz-Target", "CertificateManager." & operation}}
            Dim response = Await AwsHttp.SendAsync(HttpMethod.Post, uri, Encoding.UTF8.GetBytes(body), JsonContentType, headers,
                                                   _credentials, _region, SigningService, cancellationToken).ConfigureAwait(False)
            If Not response.IsSuccess Then Throw ErrorFrom(response)
            Try
                Using doc = JsonDocument.Parse(If(String.IsNullOrWhiteSpace(response.Body), "{}", response.Body))
                    Return doc.RootElement.Clone()
                End Using
            Catch ex As JsonException
                Throw New AmazonCertificateManagerException("ACM answered with unreadable JSON: " & ex.Message,
                                                            Nothing, response.Header("x-amzn-RequestId"), response.StatusCode)
            End Try
        End Function

        ' {"__type": "ResourceNotFoundException", "message": "..."}; the code may also come in
        ' the x-amzn-ErrorType header, and "__type" may carry a "prefix#" before it.
        Private Shared Function ErrorFrom(response As AwsHttpResponse) As AmazonCertificateManagerException
            Dim code = response.Header("x-amzn-ErrorType")
            Dim message As String = Nothing
            Try
                Using doc = JsonDocument.Parse(response.Body)
                    Dim root = doc.RootElement
                    If root.ValueKind = JsonValueKind.Object Then
                        code = If(Text(root, "__type"), code)
                        message = If(Text(root, "message"), Text(root, "Message"))
                    End If
                End Using
            Catch ex As JsonException
                ' Not JSON (a proxy or an auth layer may answer in XML): read <Code> and <Message>.
                Try
                    Dim doc = Xml.Linq.XDocument.Parse(response.Body)
                    code = If(doc.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "Code")?.Value, code)
                    message = doc.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "Message")?.Value
                Catch xmlEx As Xml.XmlException
                    ' Neither: keep the raw body as the message.
                End Try
            End Try
            If code IsNot Nothing Then
                If code.Contains("#"c) Then code = code.Substring(code.LastIndexOf("#"c) + 1)
                If code.Contains(":"c) Then code = code.Substring(0, code.IndexOf(":"c))
            End If
            If String.IsNullOrEmpty(message) Then message = If(String.IsNullOrWhiteSpace(response.Body), response.StatusCode.ToString(), response.Body)
            Return New AmazonCertificateManagerException($"ACM error {CInt(response.StatusCode)} ({If(code, response.StatusCode.ToString())}): {message}",
                                                         code, response.Header("x-amzn-RequestId"), response.StatusCode)
        End Function

        Private Shared Function Text(obj As JsonElement, name As String) As String
            Dim value As JsonElement
            If obj.TryGetProperty(name, value) AndAlso value.ValueKind = JsonValueKind.String Then Return value.GetString()
            Return Nothing
        End Function

        ' Epoch seconds (possibly fractional) as a UTC Date; missing or null gives Date's default.
        Private Shared Function EpochDate(obj As JsonElement, name As String) As Date
            Dim value As JsonElement
            If Not obj.TryGetProperty(name, value) OrElse value.ValueKind <> JsonValueKind.Number Then Return Nothing
            Dim millis = CLng(Math.Round(value.GetDouble() * 1000.0))
            Return DateTimeOffset.FromUnixTimeMilliseconds(millis).UtcDateTime
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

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
