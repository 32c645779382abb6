''' <summary>
''' Wraps a Route 53 client built from the credentials and region of the given AmazonClient.
''' ListHostedZones returns the zones sorted by name, and ListResourceRecordSets returns the record
''' sets of one zone. GetAlias builds on ListResourceRecordSets to read an alias target. Every call
''' blocks on the SDK's async method through Result.
''' </summary>
Public Class Route53Client

    Public ReadOnly Property Client As Amazon.Route53.AmazonRoute53Client

    Public Sub New(awsClient As AmazonClient)
        Me.Client = New Amazon.Route53.AmazonRoute53Client(awsClient.Credentials, awsClient.Region)
    End Sub

    Public Function ListHostedZones() As List(Of Amazon.Route53.Model.HostedZone)
        Dim request As New Amazon.Route53.Model.ListHostedZonesRequest
        Dim result = Me.Client.ListHostedZonesAsync(request).Result.HostedZones
        Return result.OrderBy(Function(a) a.Name).ToList
    End Function

    Public Function ListResourceRecordSets(zone As Amazon.Route53.Model.HostedZone) As List(Of Amazon.Route53.Model.ResourceRecordSet)
        Dim request As New Amazon.Route53.Model.ListResourceRecordSetsRequest With {
            .HostedZoneId = zone.Id
        }
        Return Me.Client.ListResourceRecordSetsAsync(request).Result.ResourceRecordSets
    End Function

    Public Function GetAlias(zone As Amazon.Route53.Model.HostedZone) As String
        Dim records = Me.ListResourceRecordSets(zone)
        Dim record = records.Where(Function(rec) rec.Type = Amazon.Route53.RRType.A).FirstOrDefault
        ' The null-conditional chain gives Nothing when the zone has no A record, or when the
        ' first A record has no alias target.
        Return record?.AliasTarget?.DNSName
    End Function

End Class
