' Shared plumbing for the Route 53 and ACM stand-ins in this folder: it picks the endpoint
' (AWS_ENDPOINT_URL when set, else the service's public one), signs each request with AWS
' Signature Version 4 and sends it with HttpClient. Requests from anonymous credentials
' (no access key) go out unsigned.

Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading.Tasks

Namespace Amazon.StandIn

    ''' <summary>A raw service answer: status and body text.</summary>
    Friend NotInheritable Class AwsHttpResponse
        Public Property StatusCode As HttpStatusCode
        Public Property IsSuccess As Boolean
        Public Property Body As String
    End Class

    Friend NotInheritable Class AwsHttp

        Private Shared ReadOnly Http As New HttpClient()

        ''' <summary>
        ''' The base address to send to: AWS_ENDPOINT_URL when set (read on every request), else
        ''' the given public endpoint. No trailing slash.
        ''' </summary>
        Public Shared Function Endpoint(publicEndpoint As String) As String
            Dim fromEnv = Environment.GetEnvironmentVariable("AWS_ENDPOINT_URL")
            Dim chosen = If(String.IsNullOrWhiteSpace(fromEnv), publicEndpoint, fromEnv.Trim())
            Return chosen.TrimEnd("/"c)
        End Function

        ''' <summary>
        ''' Sends one request, signed for the given region and service, and returns the answer
        ''' whatever its status. <paramref name="target"/>, when given, goes in X-Amz-Target.
        ''' </summary>
        Public Shared Async Function SendAsync(method As HttpMethod, uri As Uri, body As Byte(), contentType As String, target As String,
                                               credentials As Amazon.Runtime.AWSCredentials,
                                               region As String, service As String) As Task(Of AwsHttpResponse)
            Using request As New HttpRequestMessage(method, uri)
                If body IsNot Nothing Then
                    request.Content = New ByteArrayContent(body)
                    request.Content.Headers.ContentType = MediaTypeHeaderValue.Parse(contentType)
                End If
                If target IsNot Nothing Then request.Headers.TryAddWithoutValidation("X-Amz-Target", target)

                SigV4Signer.Sign(request, body, credentials, region, service)

                Using response = Await Http.SendAsync(request).ConfigureAwait(False)
                    Return New AwsHttpResponse With {
                        .StatusCode = response.StatusCode,
                        .IsSuccess = response.IsSuccessStatusCode,
                        .Body = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    }
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' AWS Signature Version 4 for a request whose body is already known. Adds x-amz-date,
    ''' x-amz-content-sha256, X-Amz-Security-Token (when the credentials carry a session token)
    ''' and Authorization. Signs the host, the content type and every x-amz-* header. The paths
    ''' sent here hold only letters, digits, "-", "." and "/", and no query, so the canonical
    ''' path is the path as sent and the canonical query is empty.
    ''' </summary>
    Friend NotInheritable Class SigV4Signer

        Private Const Algorithm As String = "AWS4-HMAC-SHA256"

        Public Shared Sub Sign(request As HttpRequestMessage, body As Byte(),
                               credentials As Amazon.Runtime.AWSCredentials,
                               region As String, service As String)
            Dim keys = credentials?.GetCredentials()
            If keys Is Nothing OrElse String.IsNullOrEmpty(keys.AccessKey) Then Return ' anonymous: unsigned

            Dim utcNow = DateTime.UtcNow
            Dim amzDate = utcNow.ToString("yyyyMMdd'T'HHmmss'Z'", Globalization.CultureInfo.InvariantCulture)
            Dim dateStamp = utcNow.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            Dim payloadHash = Hex(SHA256.HashData(If(body, Array.Empty(Of Byte)())))

            request.Headers.TryAddWithoutValidation("x-amz-date", amzDate)
            request.Headers.TryAddWithoutValidation("x-amz-content-sha256", payloadHash)
            If Not String.IsNullOrEmpty(keys.Token) Then
                request.Headers.TryAddWithoutValidation("X-Amz-Security-Token", keys.Token)
            End If

            ' Headers to sign: host, content-type, and all x-amz-* ones; lower-case names, sorted.
            Dim signed As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
            signed("host") = request.RequestUri.Authority
            If request.Content IsNot Nothing Then
                signed("content-type") = request.Content.Headers.ContentType.ToString()
            End If
            For Each h In request.Headers
                Dim name = h.Key.ToLowerInvariant()
                If name.StartsWith("x-amz-", StringComparison.Ordinal) Then
                    signed(name) = String.Join(",", h.Value)
                End If
            Next
            Dim canonicalHeaders As New StringBuilder()
            For Each pair In signed
                canonicalHeaders.Append(pair.Key).Append(":"c).Append(pair.Value).Append(ChrW(10))
            Next
            Dim signedHeaders = String.Join(";", signed.Keys)

            Dim canonicalRequest = String.Join(ChrW(10),
                request.Method.Method,
                request.RequestUri.AbsolutePath,
                "",
                canonicalHeaders.ToString(),
                signedHeaders,
                payloadHash)

            Dim scope = $"{dateStamp}/{region}/{service}/aws4_request"
            Dim stringToSign = String.Join(ChrW(10),
                Algorithm, amzDate, scope, Hex(SHA256.HashData(Encoding.UTF8.GetBytes(canonicalRequest))))

            Dim key = Hmac(Encoding.UTF8.GetBytes("AWS4" & keys.SecretKey), dateStamp)
            key = Hmac(key, region)
            key = Hmac(key, service)
            key = Hmac(key, "aws4_request")
            Dim signature = Hex(Hmac(key, stringToSign))

            request.Headers.TryAddWithoutValidation("Authorization",
                $"{Algorithm} Credential={keys.AccessKey}/{scope}, SignedHeaders={signedHeaders}, Signature={signature}")
        End Sub

        Private Shared Function Hmac(key As Byte(), data As String) As Byte()
            Return HMACSHA256.HashData(key, Encoding.UTF8.GetBytes(data))
        End Function

        Private Shared Function Hex(bytes As Byte()) As String
            Return Convert.ToHexString(bytes).ToLowerInvariant()
        End Function

    End Class

End Namespace
