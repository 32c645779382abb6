Imports System.IO
Imports Amazon.Runtime

''' <summary>
''' The Amazon collection makes xUnit build one AmazonFixture for all these classes and run them one
''' after another on the same local server, so each test uses bucket, zone and app names of its own.
''' </summary>
<Collection("Amazon")>
Public Class AmazonCredentialsTests

    ''' <summary>
    ''' A credentials type that adds no members of its own, used to check that an IAmazonCredentials
    ''' the client does not recognise falls back to anonymous credentials.
    ''' </summary>
    Private Class OtherCredentials
        Implements IAmazonCredentials
    End Class

    ''' <summary>
    ''' The fixture is not kept, but the collection builds it before this test runs, and its
    ''' constructor sets the environment keys that the default-client assertions below read.
    ''' </summary>
    Public Sub New(fixture As AmazonFixture)
    End Sub

    <Fact>
    Public Sub ClientTakesKeyProfileOrDefaultProfile()
        Dim fromKey As New AmazonClient(New AmazonKey With {.AccessKey = "key", .SecretKey = "secret"})
        Assert.Equal("key", fromKey.Credentials.GetCredentials.AccessKey)
        ' A client built from a key alone is expected to default to eu-west-1.
        Assert.Equal(Amazon.RegionEndpoint.EUWest1, fromKey.Region)
        ' Passing the same kind of key typed as the interface checks that the client still finds
        ' the key from the runtime type.
        Dim fromInterface As New AmazonClient(CType(New AmazonKey With {.AccessKey = "other", .SecretKey = "s"}, IAmazonCredentials))
        Assert.Equal("other", fromInterface.Credentials.GetCredentials.AccessKey)
        ' A profile name that no store holds is expected to give anonymous credentials rather than
        ' an exception.
        Assert.IsType(Of AnonymousAWSCredentials)(New AmazonClient(CType(New AmazonProfile With {.Name = "nobody"}, IAmazonCredentials)).Credentials)
        Assert.IsType(Of AnonymousAWSCredentials)(New AmazonClient(New OtherCredentials).Credentials)

        ' The metadata endpoint answers, so this is EC2: the keys come from the environment.
        Dim byDefault As New AmazonClient()
        Assert.Equal("aws", byDefault.ProfileName)
        Assert.Equal("testing", byDefault.Credentials.GetCredentials.AccessKey)
        Assert.Equal("testing", AmazonProperties.SecretKey)
        Assert.Contains("AWS_ACCESS_KEY_ID", AmazonProperties.Properties)
        ' A setting that is absent is expected to read as the default of the requested type, here
        ' 0 for Integer, instead of throwing.
        Assert.Equal(0, AmazonProperties.GetValue(Of Integer)("SYDADEX_MISSING_SETTING"))
    End Sub

End Class

<Collection("Amazon")>
Public Class S3Tests

    Private ReadOnly Aws As AmazonFixture
    Private ReadOnly S3 As S3Client

    Public Sub New(fixture As AmazonFixture)
        Aws = fixture
        ' All calls go through the fixture's eu-central-1 client, which is why the location
        ' assertions below expect eu-central-1.
        S3 = fixture.Amazon.S3
    End Sub

    <Fact>
    Public Sub BucketsAreCreatedConfiguredAndDeleted()
        S3.PutBucket("sydadex-buckets")
        Assert.True(S3.ExistsBucket("sydadex-buckets"))
        Assert.False(S3.ExistsBucket("sydadex-none"))
        Dim bucket = S3.GetBucket("sydadex-buckets")
        Assert.Contains(S3.ListBuckets, Function(b) b.BucketName = "sydadex-buckets")
        ' Reading the location by bucket name and by bucket object is expected to give the same
        ' region.
        Assert.Equal("eu-central-1", S3.GetBucketLocation("sydadex-buckets"))
        Assert.Equal("eu-central-1", S3.GetLocation(bucket).Value)
        ' Asked from us-east-1, the local server keeps the legacy location EU, read as eu-west-1.
        Dim usEast = New AmazonClient(CType(AmazonProfiles.CreateProfile("us", "testing", "testing", Amazon.RegionEndpoint.USEast1), Amazon.Runtime.CredentialManagement.CredentialProfile)).S3
        ' The bucket is created through the raw SDK client, then read back through the
        ' eu-central-1 client, so GetBucketLocation is expected to turn the stored legacy value
        ' into eu-west-1.
        usEast.Client.PutBucketAsync(New Amazon.S3.Model.PutBucketRequest With {.BucketName = "sydadex-eu", .BucketRegionName = "eu-west-1"}).Wait()
        Assert.Equal("eu-west-1", S3.GetBucketLocation("sydadex-eu"))
        Assert.NotEmpty(S3.GetACL(bucket).Grants)

        S3.PutPublicAccessBlock("sydadex-buckets", True)
        ' The block and the policy are read back through the raw SDK client, so the wrapper's
        ' setters are checked without relying on its own getters.
        Dim block = S3.Client.GetPublicAccessBlockAsync(New Amazon.S3.Model.GetPublicAccessBlockRequest With {.BucketName = "sydadex-buckets"}).Result.PublicAccessBlockConfiguration
        Assert.True(block.BlockPublicPolicy)
        S3.PutBucketAllowPublicReadPolicy("sydadex-buckets")
        Dim policy = S3.Client.GetBucketPolicyAsync(New Amazon.S3.Model.GetBucketPolicyRequest With {.BucketName = "sydadex-buckets"}).Result.Policy
        Assert.Contains("arn:aws:s3:::sydadex-buckets/*", policy)
        S3.DeletePublicAccessBlock("sydadex-buckets")

        S3.SetLifecycleConfiguration("sydadex-buckets", 30, "logs/")
        Dim rule = S3.Client.GetLifecycleConfigurationAsync("sydadex-buckets").Result.Configuration.Rules.Single
        Assert.Equal(30, rule.Expiration.Days)
        ' The filter is cast to a prefix predicate, so if the rule were stored with any other
        ' predicate type this line would throw.
        Assert.Equal("logs/", CType(rule.Filter.LifecycleFilterPredicate, Amazon.S3.Model.LifecyclePrefixPredicate).Prefix)

        S3.DeleteBucket("sydadex-buckets")
        Assert.False(S3.ExistsBucket("sydadex-buckets"))
    End Sub

    <Fact>
    Public Sub ObjectsArePutReadCopiedListedAndDeleted()
        S3.PutBucket("sydadex-objects")
        ' Each PutObject overload (byte array, stream, and file with an ACL) stores one object,
        ' and each object is read back below through a different reader.
        S3.PutObject("sydadex-objects", "a/bytes.txt", Text.Encoding.UTF8.GetBytes("uno"))
        S3.PutObject("sydadex-objects", "a/stream.txt", New MemoryStream(Text.Encoding.UTF8.GetBytes("dos")))
        Dim local = New FileInfo(Path.GetTempFileName)
        File.WriteAllText(local.FullName, "tres")
        S3.PutObject("sydadex-objects", "b/file.txt", local, S3Client.PublicReadACL)

        Assert.Equal("dos", New StreamReader(S3.GetObject("sydadex-objects", "a/stream.txt")).ReadToEnd)
        Dim location As New AmazonS3FileLocation With {.Bucket = S3.GetBucket("sydadex-objects"), .Key = "b/file.txt"}
        Assert.Equal("tres", Text.Encoding.UTF8.GetString(S3.ReadAllBytes(location)))
        ' The temp file still holds "tres" here, so reading "uno" afterwards shows the download
        ' replaced its content.
        S3.DownloadObject("sydadex-objects", "a/bytes.txt", local)
        Assert.Equal("uno", File.ReadAllText(local.FullName))
        Assert.True(S3.ExistsObject("sydadex-objects", "a/bytes.txt"))
        ' No object is stored under the bare key "c/", so it is expected not to exist, and
        ' TryGetObject on a missing key gives Nothing instead of throwing.
        Assert.False(S3.ExistsObject("sydadex-objects", "c/"))
        Assert.Null(S3.TryGetObject("sydadex-objects", "c/none.txt"))

        S3.CopyObject("sydadex-objects", "a/bytes.txt", "c/copy.txt")
        Assert.Equal("uno", New StreamReader(S3.GetObject("sydadex-objects", "c/copy.txt")).ReadToEnd)
        For i = 1 To 5
            S3.PutObject("sydadex-objects", $"p/{i}", {CByte(i)})
        Next
        ' The server answers three keys a page.
        Assert.Equal({"p/1", "p/2", "p/3", "p/4", "p/5"}, S3.ListObjects("sydadex-objects", "p/"))

        S3.DeleteObject("sydadex-objects", "c/copy.txt")
        ' This overload takes the bucket and key from an S3Object.
        S3.DeleteObject(New Amazon.S3.Model.S3Object With {.BucketName = "sydadex-objects", .Key = "a/bytes.txt"})
        Assert.False(S3.ExistsObject("sydadex-objects", "c/copy.txt"))
        Assert.False(S3.ExistsObject("sydadex-objects", "a/bytes.txt"))
    End Sub

    <Fact>
    Public Sub UrlsNameTheObject()
        S3.PutBucket("sydadex-urls")
        S3.PutObject("sydadex-urls", "docs/a.txt", Text.Encoding.UTF8.GetBytes("hola"))
        Dim signed = S3.GetPreSignedUrl("sydadex-urls", "docs/a.txt", 0.5)
        Assert.Contains("X-Amz-Signature=", signed.Query)
        Assert.EndsWith("/sydadex-urls/docs/a.txt", signed.AbsolutePath)
        ' GetLeftPart(UriPartial.Path) drops the query, so GetObjectUrl is expected to be the
        ' signed URL without its signature.
        Assert.Equal(signed.GetLeftPart(UriPartial.Path), S3.GetObjectUrl("sydadex-urls", "docs/a.txt").ToString)
        Assert.Equal("s3://sydadex-urls/docs/a.txt", S3.GetS3Url("sydadex-urls", "docs/a.txt"))
        ' Unlike the path-style URLs above, GetUri is expected to give the virtual-hosted form
        ' with the bucket in the host and the client's region.
        Assert.Equal("https://sydadex-urls.s3.eu-central-1.amazonaws.com/docs/a.txt", S3.GetUri("sydadex-urls", "docs/a.txt").ToString)
    End Sub

End Class

<Collection("Amazon")>
Public Class EC2Tests

    Private ReadOnly EC2 As EC2Client

    Public Sub New(fixture As AmazonFixture)
        EC2 = fixture.Amazon.EC2
    End Sub

    <Fact>
    Public Sub DescribesInstancesTagsNetworkRegionsAndTypes()
        ' The instance and its tag are created through the raw SDK client, so the assertions check
        ' only the wrapper's Describe methods.
        Dim run = EC2.Client.RunInstancesAsync(New Amazon.EC2.Model.RunInstancesRequest With {.ImageId = "ami-12c6146b", .MinCount = 1, .MaxCount = 1, .InstanceType = Amazon.EC2.InstanceType.T2Micro}).Result
        Dim id = run.Reservation.Instances.Single.InstanceId
        EC2.Client.CreateTagsAsync(New Amazon.EC2.Model.CreateTagsRequest With {.Resources = {id}.ToList, .Tags = {New Amazon.EC2.Model.Tag("Name", "sydadex")}.ToList}).Wait()

        Assert.Contains(EC2.DescribeInstances, Function(i) i.InstanceId = id)
        Assert.Contains(EC2.DescribeTags, Function(t) t.ResourceId = id AndAlso t.Value = "sydadex")
        Assert.NotEmpty(EC2.DescribeVpcs)
        Assert.Contains(EC2.DescribeSecurityGroups, Function(g) g.GroupName = "default")
        Assert.Contains(EC2.DescribeRegions, Function(r) r.RegionName = "eu-west-1")
        Dim types = EC2.DescribeInstanceTypes
        Assert.Contains(types, Function(t) t.InstanceType = "t2.micro")
        ' Comparing the count with the count of distinct names asserts that no instance type
        ' appears twice.
        Assert.Equal(types.Count, types.Select(Function(t) t.InstanceType.Value).Distinct.Count)
    End Sub

End Class
