' Stand-in for the AWSSDK.Route53 package, which no registry serves here: only the members the
' DralaZa library calls. It sends the service's real REST-XML requests (signed with Signature
' Version 4 for us-east-1) to AWS_ENDPOINT_URL when set, else to the public Route 53 endpoint,
' and reads the real XML answers. Only the first page of each list is read, as with one SDK call.

Imports System.Net
Imports System.Net.Http
Imports System.Threading.Tasks
Imports System.Xml.Linq
Imports Amazon.Route53.Model
Imports Amazon.StandIn

Namespace Amazon.Route53

    ''' <summary>Resource record types, as the text the service uses.</summary>
    Public NotInheritable Class RRType
        Public Const A As String = "A"
    End Class

    ''' <summary>An error answer from Route 53: status, error code and the service's message.</summary>
    Public Class AmazonRoute53Exception
        Inherits Amazon.Runtime.AmazonServiceException

        Public Sub New(message As String, errorCode As String, statusCode As HttpStatusCode)
            MyBase.New(message, Amazon.Runtime.ErrorType.Unknown, errorCode, Nothing, statusCode)
        End Sub
    End Class

    Public Class AmazonRoute53Client

        Private Const ApiVersion As String = "2013-04-01"
        Private Const PublicEndpoint As String = "https://route53.amazonaws.com"
        Private Const SigningRegion As String = "us-east-1"
        Private Const SigningService As String = "route53"

        Private ReadOnly _credentials As Amazon.Runtime.AWSCredentials

        ''' <param name="region">Accepted for the SDK's shape; Route 53 is global and always signs for us-east-1.</param>
        Public Sub New(credentials As Amazon.Runtime.AWSCredentials, region As Amazon.RegionEndpoint)
            _credentials = credentials
        End Sub

        ''' <summary>GET /2013-04-01/hostedzone: the first page of hosted zones.</summary>
        Public Async Function ListHostedZonesAsync(request As ListHostedZonesRequest) As Task(Of ListHostedZonesResponse)
            Dim doc = Await GetXmlAsync($"/{ApiVersion}/hostedzone").ConfigureAwait(False)
            Dim result As New ListHostedZonesResponse()
            For Each zone In Descendants(doc.Root, "HostedZone")
                result.HostedZones.Add(New HostedZone With {
                    .Id = ChildValue(zone, "Id"),
                    .Name = ChildValue(zone, "Name")
                })
            Next
            Return result
        End Function

        ''' <summary>
        ''' GET /2013-04-01/hostedzone/{Id}/rrset: the first page of record sets. HostedZoneId may be
        ''' the bare id or the "/hostedzone/ID" form the service returns.
        ''' </summary>
        Public Async Function ListResourceRecordSetsAsync(request As ListResourceRecordSetsRequest) As Task(Of ListResourceRecordSetsResponse)
            Dim id = request.HostedZoneId.Substring(request.HostedZoneId.LastIndexOf("/"c) + 1)
            Dim doc = Await GetXmlAsync($"/{ApiVersion}/hostedzone/{id}/rrset").ConfigureAwait(False)

            Dim result As New ListResourceRecordSetsResponse()
            For Each rrset In Descendants(doc.Root, "ResourceRecordSet")
                Dim record As New ResourceRecordSet With {
                    .Name = ChildValue(rrset, "Name"),
                    .Type = ChildValue(rrset, "Type")
                }
                Dim aliasElement = rrset.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "AliasTarget")
                If aliasElement IsNot Nothing Then
                    record.AliasTarget = New AliasTarget With {.DNSName = ChildValue(aliasElement, "DNSName")}
                End If
                result.ResourceRecordSets.Add(record)
            Next
            Return result
        End Function

        Private Async Function GetXmlAsync(path As String) As Task(Of XDocument)
            Dim uri As New Uri(AwsHttp.Endpoint(PublicEndpoint) & path)
            Dim response = Await AwsHttp.SendAsync(HttpMethod.Get, uri, Nothing, Nothing, Nothing,
                                                   _credentials, SigningRegion, SigningService).ConfigureAwait(False)
            If Not response.IsSuccess Then Throw ErrorFrom(response)
            Return XDocument.Parse(response.Body)
        End Function

        ' <ErrorResponse><Error><Type/><Code/><Message/></Error><RequestId/></ErrorResponse>
        Private Shared Function ErrorFrom(response As AwsHttpResponse) As AmazonRoute53Exception
            Dim code As String = Nothing
            Dim message As String = Nothing
            Try
                Dim err = Descendants(XDocument.Parse(response.Body).Root, "Error").FirstOrDefault()
                If err IsNot Nothing Then
                    code = ChildValue(err, "Code")
                    message = ChildValue(err, "Message")
                End If
            Catch ex As Xml.XmlException
                ' Not XML: keep the raw body as the message.
            End Try
            If String.IsNullOrEmpty(message) Then message = If(String.IsNullOrWhiteSpace(response.Body), response.StatusCode.ToString(), response.Body)
            Return New AmazonRoute53Exception($"Route 53 error {CInt(response.StatusCode)} ({If(code, response.StatusCode.ToString())}): {message}",
                                              code, response.StatusCode)
        End Function

        Private Shared Function Descendants(root As XElement, localName As String) As IEnumerable(Of XElement)
            Return root.Descendants().Where(Function(e) e.Name.LocalName = localName)
        End Function

        Private Shared Function ChildValue(parent As XElement, localName As String) As String
            Return parent.Elements().FirstOrDefault(Function(e) e.Name.LocalName = localName)?.Value
        End Function

    End Class

End Namespace

Namespace Amazon.Route53.Model

    Public Class ListHostedZonesRequest
    End Class

    Public Class ListHostedZonesResponse
        Public Property HostedZones As New List(Of HostedZone)
    End Class

    Public Class HostedZone
        ''' <summary>As the service gives it, e.g. "/hostedzone/Z123".</summary>
        Public Property Id As String
        ''' <summary>Fully qualified, with the trailing dot, e.g. "example.com.".</summary>
        Public Property Name As String
    End Class

    Public Class ListResourceRecordSetsRequest
        Public Property HostedZoneId As String
    End Class

    Public Class ListResourceRecordSetsResponse
        Public Property ResourceRecordSets As New List(Of ResourceRecordSet)
    End Class

    Public Class ResourceRecordSet
        Public Property Name As String
        ''' <summary>The record type's text, e.g. <see cref="Amazon.Route53.RRType.A"/>.</summary>
        Public Property Type As String
        ''' <summary>Nothing when the record is no alias.</summary>
        Public Property AliasTarget As AliasTarget
    End Class

    Public Class AliasTarget
        Public Property DNSName As String
    End Class

End Namespace
