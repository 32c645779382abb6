Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

<Collection("Amazon")>
Public Class Route53Tests

    Private ReadOnly Aws As AmazonFixture

    Public Sub New(fixture As AmazonFixture)
        Aws = fixture
    End Sub

    ''' <summary>
    ''' Creating a zone takes a raw XML request signed for route53, with a new GUID as caller
    ''' reference each time. The first element whose local name is Id is taken whatever its
    ''' namespace, and since the caller appends it straight after /2013-04-01, it is expected to
    ''' carry its own leading path.
    ''' </summary>
    Private Function CreateZone(name As String) As String
        Dim answer = Aws.Send("route53", HttpMethod.Post, "/2013-04-01/hostedzone",
            $"<CreateHostedZoneRequest xmlns=""https://route53.amazonaws.com/doc/2013-04-01/""><Name>{name}</Name><CallerReference>{Guid.NewGuid}</CallerReference></CreateHostedZoneRequest>")
        Return XDocument.Parse(answer).Descendants.First(Function(e) e.Name.LocalName = "Id").Value
    End Function

    <Fact>
    Public Sub ZonesRecordsAndAlias()
        ' b-zone is created before a-zone, so the expected order of a-zone then b-zone means
        ' ListHostedZones returns zones sorted by name, not in creation order.
        Dim plain = CreateZone("b-zone.example.")
        Dim aliased = CreateZone("a-zone.example.")
        ' Only a-zone gets an alias A record, so b-zone is left without one for the Nothing case
        ' below.
        Aws.Send("route53", HttpMethod.Post, $"/2013-04-01{aliased}/rrset",
            "<ChangeResourceRecordSetsRequest xmlns=""https://route53.amazonaws.com/doc/2013-04-01/""><ChangeBatch><Changes><Change><Action>CREATE</Action>" &
            "<ResourceRecordSet><Name>a-zone.example.</Name><Type>A</Type><AliasTarget><HostedZoneId>Z2FDTNDATAQYW2</HostedZoneId>" &
            "<DNSName>d111.cloudfront.net.</DNSName><EvaluateTargetHealth>false</EvaluateTargetHealth></AliasTarget></ResourceRecordSet></Change></Changes></ChangeBatch></ChangeResourceRecordSetsRequest>")

        Dim route53 = Aws.Amazon.Route53Client
        Dim zones = route53.ListHostedZones
        Assert.Equal({"a-zone.example.", "b-zone.example."}, zones.Select(Function(z) z.Name))
        Assert.Contains(route53.ListResourceRecordSets(zones(0)), Function(r) r.Type = "A" AndAlso r.Name = "a-zone.example.")
        ' GetAlias is expected to return the alias target's DNS name, and Nothing for a zone with
        ' no alias record.
        Assert.Equal("d111.cloudfront.net.", route53.GetAlias(zones(0)))
        Assert.Null(route53.GetAlias(zones(1)))
    End Sub

End Class

<Collection("Amazon")>
Public Class CertificateTests

    Private ReadOnly Aws As AmazonFixture

    Public Sub New(fixture As AmazonFixture)
        Aws = fixture
    End Sub

    ''' <summary>
    ''' A JSON request is sent with target CertificateManager.&lt;action&gt;, signed in the client's
    ''' own region rather than the us-east-1 that Send defaults to, so the certificates land where
    ''' the wrapper client lists them.
    ''' </summary>
    Private Sub Acm(action As String, body As String)
        Aws.Send("acm", HttpMethod.Post, "/", body, $"CertificateManager.{action}", Aws.Amazon.Region.SystemName)
    End Sub

    <Fact>
    Public Sub ListsAndFindsCertificatesByDomainAndCname()
        Using key = RSA.Create(2048)
            Dim request As New CertificateRequest("CN=cert.example", key, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
            ' The self-signed certificate expires on 2030-06-07 at 08:09:10 UTC, and the assertion
            ' below compares with midnight of that day, so ExpirationDate is expected to keep only
            ' the date.
            Using cert = request.CreateSelfSigned(New DateTimeOffset(2024, 1, 2, 3, 4, 5, TimeSpan.Zero), New DateTimeOffset(2030, 6, 7, 8, 9, 10, TimeSpan.Zero))
                ' ACM's JSON protocol carries the certificate and key blobs as base64, so the PEM
                ' text is UTF-8 encoded and then base64 encoded.
                Dim pem = Function(value As String) Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(value))
                Acm("ImportCertificate", $"{{""Certificate"":""{pem(cert.ExportCertificatePem)}"",""PrivateKey"":""{pem(key.ExportPkcs8PrivateKeyPem)}""}}")
            End Using
        End Using
        Acm("RequestCertificate", "{""DomainName"":""shop.example.com""}")

        Dim certificates = Aws.Amazon.CertificateManagerClient
        Assert.Equal({"cert.example", "shop.example.com"}, certificates.ListCertificates.Select(Function(c) c.DomainName))
        Dim imported = certificates.GetCertificate("cert.example")
        Assert.Equal("ISSUED", imported.Status)
        Assert.Equal("IMPORTED", imported.CertificateType)
        Assert.Equal(New Date(2030, 6, 7), imported.ExpirationDate)
        ' The CNAME is expected to be the first label of the domain, "cert" from "cert.example".
        Assert.Equal("cert", imported.CNAME)
        Assert.Null(certificates.GetCertificate("none.example"))
        ' "SHOP" finds shop.example.com, so the CNAME lookup is expected to ignore case.
        Dim requested = certificates.GetCertificateByCname("SHOP")
        Assert.Equal("shop.example.com", requested.DomainName)
        Assert.Equal("AMAZON_ISSUED", requested.CertificateType)
        Assert.NotEqual(Date.MinValue, requested.CreationDate)
    End Sub

End Class

<Collection("Amazon")>
Public Class AmplifyTests

    Private ReadOnly Amplify As AmplifyClient

    Public Sub New(fixture As AmazonFixture)
        Amplify = fixture.Amazon.Amplify
    End Sub

    <Fact>
    Public Sub AppsBranchesDeploymentsAndDomains()
        Dim shop = Amplify.CreateApp("shop")
        Amplify.CreateApp("blog")
        ' Finding "SHOP" after creating "shop" shows that app lookup by name ignores case.
        Assert.True(Amplify.ExistsApp("SHOP"))
        Assert.Equal(shop.AppId, Amplify.GetApp("shop").AppId)
        ' Filtering to the two names ignores any other apps on the server, and blog is expected
        ' before shop even though shop was created first.
        Assert.Equal({"blog", "shop"}, Amplify.ListApps.Select(Function(a) a.Name).Where(Function(n) n = "blog" OrElse n = "shop"))

        Dim main = Amplify.CreateBranch(shop, "main")
        For i = 1 To 60
            Amplify.CreateBranch(shop.AppId, $"feature-{i}")
        Next
        ' Main plus 60 feature branches give 61, which ListBranches must return in full, following
        ' any paging of the service.
        Assert.Equal(61, Amplify.ListBranches(shop.AppId).Count)
        Assert.True(Amplify.ExistsBranch(shop.AppId, "feature-60"))

        Amplify.UpdateBasicAuth(shop.AppId, "main", True, "ana", "pw")
        Dim secured = Amplify.ListBranches(shop.AppId).Single(Function(b) b.BranchName = "main")
        Assert.True(secured.EnableBasicAuth)
        ' The stored credentials are expected to be base64 of "user:password", here "ana:pw".
        Assert.Equal(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("ana:pw")), secured.BasicAuthCredentials)

        Amplify.StartDeployment(shop, main, New Uri("https://example.com/build.zip"))
        Amplify.Client.CreateDomainAssociationAsync(New Amazon.Amplify.Model.CreateDomainAssociationRequest With {
            .AppId = shop.AppId, .DomainName = "example.com",
            .SubDomainSettings = {New Amazon.Amplify.Model.SubDomainSetting With {.BranchName = "main", .Prefix = "dev"}}.ToList}).Wait()
        Assert.Equal("example.com", Amplify.ListDomainAssociations(shop.AppId).Single.DomainName)
        Dim branches = Amplify.AllBranches.Where(Function(b) b.AppId = shop.AppId).ToList
        Dim withDomain = branches.Single(Function(b) b.BranchName = "main")
        ' The domain is the subdomain prefix joined to the associated domain, "dev" plus
        ' "example.com". Only main has a subdomain setting, so feature-1 is expected to have no
        ' CNAME.
        Assert.Equal("dev.example.com", withDomain.Domain)
        Assert.Equal("dev", withDomain.CNAME)
        Assert.NotNull(withDomain.DeployDate)
        Assert.Null(branches.First(Function(b) b.BranchName = "feature-1").CNAME)

        Amplify.DeleteBranch(shop.AppId, "feature-1")
        Assert.False(Amplify.ExistsBranch(shop.AppId, "feature-1"))
        Amplify.DeleteApp(shop)
        Assert.False(Amplify.ExistsApp("shop"))
        ' A name with a hyphen, dot and underscore is expected to pass, and one with a slash to
        ' fail.
        Assert.True(AmplifyClient.IsValidBranchName("release-1.2_x"))
        Assert.False(AmplifyClient.IsValidBranchName("feature/x"))
    End Sub

End Class
