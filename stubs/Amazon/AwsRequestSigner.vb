' Shared plumbing for the Route 53 and ACM stand-ins in this folder: it picks the endpoint
' (AWS_ENDPOINT_URL when set, else the service's public one), signs each request with AWS
' Signature Version 4 and sends it with HttpClient. Requests from anonymous credentials
' (no access key) go out unsigned.
Option Strict Off
Option Explicit On

Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Threading.Tasks

Namespace Amazon.StandIn

    ''' <summary>A raw service answer: status, headers and body text.</summary>
    Friend NotInheritable Class AwsHttpResponse
        Public Property StatusCode As HttpStatusCode
        Public Property Body As String
        Public Property Headers As Dictionary(Of String, String)

        Public ReadOnly Property IsSuccess As Boolean
            Get
                Return CInt(StatusCode) >= 200 AndAlso CInt(StatusCode) <= 299
            End Get
        End Property

        Public Function Header(name As String) As String
            Dim value As String = Nothing
            If Headers IsNot Nothing AndAlso Headers.TryGetValue(name, value) Then Return value
            Return Nothing
        End Function
    End Class

    Friend NotInheritable Class AwsHttp

        Private Shared ReadOnly Http As New HttpClient()

        Private Sub New()
        End Sub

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
        ''' whatever its status. Header names in <paramref name="headers"/> are sent as given.
        ''' </summary>
        Public Shared Async Function SendAsync(method As HttpMethod, uri As Uri, body As Byte(), contentType As String,
                                               headers As IDictionary(Of String, String),
                                               credentials As Amazon.Runtime.AWSCredentials,
                                               region As String, service As String,
                                               cancellationToken As CancellationToken) As Task(Of AwsHttpResponse)
            Using request As New HttpRequestMessage(method, uri)
                If body IsNot Nothing Then
                    request.Content = New ByteArrayContent(body)
                    If contentType IsNot Nothing Then
                        request.Content.Headers.ContentType = MediaTypeHeaderValue.Parse(contentType)
                    End If
                End If
                If headers IsNot Nothing Then
                    For Each pair In headers
                        request.Headers.TryAddWithoutValidation(pair.Key, pair.Value)
                    Next
                End If

                SigV4Signer.Sign(request, body, credentials, region, service, DateTime.UtcNow)

                Using response = Await Http.SendAsync(request, cancellationToken).ConfigureAwait(False)
                    Dim result As New AwsHttpResponse With {
                        .StatusCode = response.StatusCode,
                        .Body = Await response.Content.ReadAsStringAsync(cancellationToken).ConfigureAwait(False),
                        .Headers = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    }
                    For Each h In response.Headers.Concat(response.Content.Headers)
                        result.Headers(h.Key) = String.Join(",", h.Value)
                    Next
                    Return result
                End Using
            End Using
        End Function

    End Class

    ''' <summary>
    ''' AWS Signature Version 4 for a request whose body is already known. Adds x-amz-date,
    ''' x-amz-content-sha256, X-Amz-Security-Token (when the credentials carry a session token)
    ''' and Authorization. Signs the host, the content type and every x-amz-* header.
    ''' </summary>
    Friend NotInheritable Class SigV4Signer

        Private Const Algorithm As String = "AWS4-HMAC-SHA256"

        Private Sub New()
        End Sub

        Public Shared Sub Sign(request As HttpRequestMessage, body As Byte(),
                               credentials As Amazon.Runtime.AWSCredentials,
                               region As String, service As String, utcNow As DateTime)
            Dim keys As Amazon.Runtime.ImmutableCredentials = Nothing
            If credentials IsNot Nothing Then keys = credentials.GetCredentials()
            If keys Is Nothing OrElse String.IsNullOrEmpty(keys.AccessKey) Then Return ' anonymous: unsigned

            Dim amzDate = utcNow.ToString("yyyyMMdd'T'HHmmss'Z'", Globalization.CultureInfo.InvariantCulture)
            Dim dateStamp = utcNow.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            Dim payloadHash = Hex(SHA256.HashData(If(body, Array.Empty(Of Byte)())))

            request.Headers.Remove("x-amz-date")
            request.Headers.TryAddWithoutValidation("x-amz-date", amzDate)
            request.Headers.Remove("x-amz-content-sha256")
            request.Headers.TryAddWithoutValidation("x-amz-content-sha256", payloadHash)
            If Not String.IsNullOrEmpty(keys.Token) Then
                request.Headers.Remove("X-Amz-Security-Token")
                request.Headers.TryAddWithoutValidation("X-Amz-Security-Token", keys.Token)
            End If

            ' Headers to sign: host, content-type, and all x-amz-* ones; lower-case names, sorted.
            Dim signed As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
            signed("host") = request.RequestUri.Authority
            If request.Content IsNot Nothing AndAlso request.Content.Headers.ContentType IsNot Nothing Then
                signed("content-type") = request.Content.Headers.ContentType.ToString()
            End If
            For Each h In request.Headers
                Dim name = h.Key.ToLowerInvariant()
                If name.StartsWith("x-amz-", StringComparison.Ordinal) Then
                    signed(name) = String.Join(",", h.Value.Select(Function(v) CollapseSpaces(v)))
                End If
            Next
            Dim canonicalHeaders As New StringBuilder()
            For Each pair In signed
                canonicalHeaders.Append(pair.Key).Append(":"c).Append(CollapseSpaces(pair.Value)).Append(ChrW(10))
            Next
            Dim signedHeaders = String.Join(";", signed.Keys)

            Dim canonicalRequest = String.Join(ChrW(10),
                request.Method.Method.ToUpperInvariant(),
                CanonicalPath(request.RequestUri.AbsolutePath),
                CanonicalQuery(request.RequestUri.Query),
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

        ''' <summary>RFC 3986 percent-encoding: only A-Z a-z 0-9 - _ . ~ stay as they are.</summary>
        Public Shared Function UriEncode(value As String) As String
            Dim sb As New StringBuilder()
            For Each b In Encoding.UTF8.GetBytes(If(value, ""))
                Dim c = ChrW(b)
                If (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "a"c AndAlso c <= "z"c) OrElse
                   (c >= "0"c AndAlso c <= "9"c) OrElse c = "-"c OrElse c = "_"c OrElse c = "."c OrElse c = "~"c Then
                    sb.Append(c)
                Else
                    sb.Append("%"c).Append(b.ToString("X2"))
                End If
            Next
            Return sb.ToString()
        End Function

        ' Each segment is sent encoded once and, as for every service but S3, encoded once more
        ' in the canonical request.
        Private Shared Function CanonicalPath(path As String) As String
            If String.IsNullOrEmpty(path) Then Return "/"
            Return String.Join("/", path.Split("/"c).Select(Function(seg) UriEncode(UriEncode(Uri.UnescapeDataString(seg)))))
        End Function

        Private Shared Function CanonicalQuery(query As String) As String
            If String.IsNullOrEmpty(query) OrElse query = "?" Then Return ""
            Dim pairs = query.TrimStart("?"c).Split("&"c).
                Where(Function(p) p.Length > 0).
                Select(Function(p)
                           Dim i = p.IndexOf("="c)
                           Dim k = If(i < 0, p, p.Substring(0, i))
                           Dim v = If(i < 0, "", p.Substring(i + 1))
                           Return New KeyValuePair(Of String, String)(
                               UriEncode(Uri.UnescapeDataString(k.Replace("+", " "))),
                               UriEncode(Uri.UnescapeDataString(v.Replace("+", " "))))
                       End Function).
                OrderBy(Function(p) p.Key, StringComparer.Ordinal).
                ThenBy(Function(p) p.Value, StringComparer.Ordinal)
            Return String.Join("&", pairs.Select(Function(p) p.Key & "=" & p.Value))
        End Function

        Private Shared Function CollapseSpaces(value As String) As String
            Return Text.RegularExpressions.Regex.Replace(If(value, "").Trim(), "\s+", " ")
        End Function

        Private Shared Function Hmac(key As Byte(), data As String) As Byte()
            Return HMACSHA256.HashData(key, Encoding.UTF8.GetBytes(data))
        End Function

        Private Shared Function Hex(bytes As Byte()) As String
            Return Convert.ToHexString(bytes).ToLowerInvariant()
        End Function

    End Class

End Namespace
