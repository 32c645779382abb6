' Wraps an S3 client built once from the AmazonClient's credentials and region, and keeps that
' AmazonClient so bucket creation can read its region. Each method builds one SDK request object
' and blocks on the async call through Result or Wait, so SDK errors surface wrapped in an
' AggregateException. Object methods address objects by bucket name and key. The URL helpers
' either format strings or ask S3 for the bucket's location. Opening a bucket to public reads
' depends on an order of calls: the public access block is relaxed first, then the policy is
' written.
Imports Sydadex.Common
Imports Sydadex.Sql

Public Class S3Client

    ''' <summary>
    ''' Read only by PutBucket, which takes the new bucket's region from it.
    ''' </summary>
    Private ReadOnly AmazonClient As AmazonClient

    Public ReadOnly Property Client As Amazon.S3.AmazonS3Client

    Public Const TestsBucketName = "sydadex-tests"

    Public Shared PublicReadACL As Amazon.S3.S3CannedACL = Amazon.S3.S3CannedACL.PublicRead
    ''' <summary>
    ''' Callers can pass these to PutObject. PrivateACL maps to BucketOwnerFullControl, not to the
    ''' Private canned ACL.
    ''' </summary>
    Public Shared PrivateACL As Amazon.S3.S3CannedACL = Amazon.S3.S3CannedACL.BucketOwnerFullControl

    Friend Sub New(awsClient As AmazonClient)
        Me.AmazonClient = awsClient
        Me.Client = New Amazon.S3.AmazonS3Client(awsClient.Credentials, awsClient.Region)
    End Sub

    Public Function ListBuckets() As IEnumerable(Of Amazon.S3.Model.S3Bucket)
        Dim request As New Amazon.S3.Model.ListBucketsRequest
        Return Me.Client.ListBucketsAsync(request).Result.Buckets
    End Function

    Public Function GetACL(ByVal bucket As Amazon.S3.Model.S3Bucket) As Amazon.S3.Model.S3AccessControlList
        Dim request As New Amazon.S3.Model.GetACLRequest With {
            .BucketName = bucket.BucketName
        }
        Return Me.Client.GetACLAsync(request).Result.AccessControlList
    End Function

    ''' <summary>
    ''' Returns the raw S3Region. GetBucketLocation instead returns a string and rewrites "EU".
    ''' </summary>
    Public Function GetLocation(ByVal bucket As Amazon.S3.Model.S3Bucket) As Amazon.S3.S3Region
        Dim request As New Amazon.S3.Model.GetBucketLocationRequest With {
            .BucketName = bucket.BucketName
        }
        Return Me.Client.GetBucketLocationAsync(request).Result.Location
    End Function

    Public Function ExistsBucket(ByVal bucketName As String) As Boolean
        Return Me.GetBucket(bucketName) IsNot Nothing
    End Function

    ''' <summary>
    ''' Lists every bucket the credentials can see and matches the name exactly. SingleOrDefault
    ''' gives Nothing when none matches.
    ''' </summary>
    Public Function GetBucket(ByVal bucketName As String) As Amazon.S3.Model.S3Bucket
        Return Me.ListBuckets.Where(Function(b) b.BucketName = bucketName).SingleOrDefault
    End Function

    ''' <summary>
    ''' VB prefers an overload that needs no omitted optional argument, so a call with only a bucket
    ''' name resolves here and not to the paging iterator below.
    ''' </summary>
    Public Function ListObjects(ByVal bucketName As String) As IEnumerable(Of Amazon.S3.Model.S3Object)
        Dim request As New Amazon.S3.Model.ListObjectsRequest With {
            .BucketName = bucketName
        }
        Return Me.Client.ListObjectsAsync(request).Result.S3Objects
    End Function

    Public Sub PutBucket(ByVal bucketName As String)
        Dim request As New Amazon.S3.Model.PutBucketRequest With {
            .BucketName = bucketName,
            .BucketRegionName = Me.AmazonClient.Region.SystemName
        }
        Me.Client.PutBucketAsync(request).Wait()
    End Sub

    ''' <summary>
    ''' Signs a URL with a fixed 10-day expiry through GetPreSignedUrl, so the host and path come
    ''' from the SDK. RemoveQueryAndAnchor is then applied to the result.
    ''' </summary>
    Public Function GetObjectUrl(ByVal bucketName As String, ByVal key As String) As Uri
        Return Me.GetPreSignedUrl(bucketName, key, 10).RemoveQueryAndAnchor()
    End Function

    Public Function GetS3Url(bucketName As String, key As String) As String
        Return $"s3://{bucketName}/{key}"
    End Function

    ''' <summary>
    ''' The expiry is measured from the local Date.Now, and days may be fractional: 0.5 gives twelve
    ''' hours.
    ''' </summary>
    Public Function GetPreSignedUrl(ByVal bucketName As String, ByVal key As String, Optional ByVal days As Double = 10) As Uri
        Dim request As New Amazon.S3.Model.GetPreSignedUrlRequest With {
            .BucketName = bucketName,
            .Key = key,
            .Expires = Date.Now.AddDays(days)
        }
        Return Me.Client.GetPreSignedURL(request).ToUri
    End Function

    Public Function GetBucketLocation(ByVal bucketName As String) As String
        Dim request As New Amazon.S3.Model.GetBucketLocationRequest With {
            .BucketName = bucketName
        }
        Dim value = Me.Client.GetBucketLocationAsync(request).Result.Location.Value
        ' S3 may report a bucket's location as "EU". It is mapped to "eu-west-1" so that GetUri
        ' can build a regional host name from it.
        If value = "EU" Then
            Return "eu-west-1"
        Else
            Return value
        End If
    End Function

    Public Sub PutPublicAccessBlock(bucketName As String, blockPublicPolicy As Boolean)
        ' ACL blocking is always on, whatever the flag. Only the policy-related settings
        ' follow blockPublicPolicy.
        Dim request As New Amazon.S3.Model.PutPublicAccessBlockRequest With {
            .BucketName = bucketName,
            .PublicAccessBlockConfiguration = New Amazon.S3.Model.PublicAccessBlockConfiguration() With
                {
                    .BlockPublicAcls = True,
                    .IgnorePublicAcls = True,
                    .BlockPublicPolicy = blockPublicPolicy,
                    .RestrictPublicBuckets = blockPublicPolicy
                }
        }
        ' Replaces the bucket's whole public access block configuration.
        Me.Client.PutPublicAccessBlockAsync(request).Wait()
    End Sub

    Public Sub PutBucketAllowPublicReadPolicy(ByVal bucketName As String)

        ' This must run before the policy is put. While BlockPublicPolicy is set, S3 rejects a
        ' policy that grants public access.
        Me.PutPublicAccessBlock(bucketName, blockPublicPolicy:=False)

        Dim policy = "{" & vbCrLf &
                     "  ""Version"": ""2008-10-17""," & vbCrLf &
                     "  ""Statement"": [" & vbCrLf &
                     "    {" & vbCrLf &
                     "      ""Sid"": ""AllowPublicRead""," & vbCrLf &
                     "      ""Effect"": ""Allow""," & vbCrLf &
                     "      ""Principal"": {" & vbCrLf &
                     "        ""AWS"": ""*""" & vbCrLf &
                     "      }," & vbCrLf &
                     "      ""Action"": [" & vbCrLf &
                     "        ""s3:GetObject""" & vbCrLf &
                     "      ]," & vbCrLf &
                     "      ""Resource"": [" & vbCrLf &
                     "        ""arn:aws:s3:::$/*""" & vbCrLf &
                     "      ]" & vbCrLf &
                     "    }" & vbCrLf &
                     "  ]" & vbCrLf &
                     "}"

        Dim request As New Amazon.S3.Model.PutBucketPolicyRequest With {
            .BucketName = bucketName,
            .Policy = policy.Replace("$", bucketName)
        }
        Me.Client.PutBucketPolicyAsync(request).Wait()
        ' Blocks the calling thread for a fixed ten seconds after the policy call, so each call of
        ' this method takes at least that long.
        Call 10.SecondsToTimeSpan.Sleep()

    End Sub
    Public Sub DeleteBucket(ByVal bucketName As String)
        Dim request As New Amazon.S3.Model.DeleteBucketRequest With {
            .BucketName = bucketName
        }
        Me.Client.DeleteBucketAsync(request).Wait()
    End Sub

    ''' <summary>
    ''' Builds one enabled rule with the fixed Id "ExpirationRule". For example, days 30 with prefix
    ''' "tmp/" expires objects under tmp/ 30 days after creation. Putting a lifecycle configuration
    ''' replaces any rules the bucket already had.
    ''' </summary>
    Public Sub SetLifecycleConfiguration(bucketName As String, days As Integer, Optional prefix As String = "")
        Dim rule = New Amazon.S3.Model.LifecycleRule() With {
            .Id = "ExpirationRule",
            .Status = Amazon.S3.LifecycleRuleStatus.Enabled,
            .Expiration = New Amazon.S3.Model.LifecycleRuleExpiration With {
                .Days = days
            },
            .Filter = New Amazon.S3.Model.LifecycleFilter() With {
                .LifecycleFilterPredicate = New Amazon.S3.Model.LifecyclePrefixPredicate() With {
                    .Prefix = prefix
                }
            }
        }
        Dim configuration = New Amazon.S3.Model.LifecycleConfiguration() With {
            .Rules = {rule}.ToList
        }
        Dim request = New Amazon.S3.Model.PutLifecycleConfigurationRequest() With {
            .BucketName = bucketName,
            .Configuration = configuration
        }
        Me.Client.PutLifecycleConfigurationAsync(request).Wait()
    End Sub

    Public Sub DeletePublicAccessBlock(bucketName As String)
        Dim request As New Amazon.S3.Model.DeletePublicAccessBlockRequest With {
            .BucketName = bucketName
        }
        Me.Client.DeletePublicAccessBlockAsync(request).Wait()
    End Sub
    ''' <summary>
    ''' The SDK reads the file from FileInfo.ToString, which is the path as it was given to the
    ''' FileInfo and may be relative. When permissions is omitted, CannedACL is left as Nothing.
    ''' </summary>
    Public Sub PutObject(ByVal bucketName As String, ByVal key As String, ByVal file As IO.FileInfo, Optional ByVal permissions As Amazon.S3.S3CannedACL = Nothing)
        Dim request As New Amazon.S3.Model.PutObjectRequest With {
            .BucketName = bucketName,
            .Key = key,
            .FilePath = file.ToString,
            .CannedACL = permissions
        }
        Me.Client.PutObjectAsync(request).Wait()
    End Sub

    ''' <summary>
    ''' The SDK reads the stream during the blocking Wait. The caller still owns the stream and
    ''' disposes it.
    ''' </summary>
    Public Sub PutObject(ByVal bucketName As String, ByVal key As String, ByVal content As IO.Stream, Optional ByVal permissions As Amazon.S3.S3CannedACL = Nothing)
        Dim request As New Amazon.S3.Model.PutObjectRequest With {
            .BucketName = bucketName,
            .Key = key,
            .InputStream = content,
            .CannedACL = permissions
        }
        Me.Client.PutObjectAsync(request).Wait()
    End Sub

    Public Sub PutObject(ByVal bucketName As String, ByVal key As String, ByVal content As Byte(), Optional ByVal permissions As Amazon.S3.S3CannedACL = Nothing)
        ' The stream can be disposed on leaving the Using block because the stream overload waits
        ' for the upload to finish.
        Using stream As New IO.MemoryStream(content)
            Me.PutObject(bucketName, key, stream, permissions)
        End Using
    End Sub

    Public Function GetObject(ByVal bucketName As String, ByVal key As String) As IO.Stream
        Dim request As New Amazon.S3.Model.GetObjectRequest With {
            .BucketName = bucketName,
            .Key = key
        }
        ' The returned response stream belongs to the caller, who must read and dispose it.
        ' ReadAllBytes and DownloadObject consume it directly.
        Return Me.Client.GetObjectAsync(request).Result.ResponseStream
    End Function

    Public Function ReadAllBytes(location As AmazonS3FileLocation) As Byte()
        Return Me.GetObject(location.Bucket.BucketName, location.Key).ReadAllBytes
    End Function

    Public Sub DownloadObject(ByVal bucketName As String, ByVal key As String, ByVal file As IO.FileInfo)
        file.WriteBinaryStream(Me.GetObject(bucketName, key))
    End Sub

    ''' <summary>
    ''' Any failure becomes Nothing, whether the key is missing, access is denied or the network
    ''' fails, so callers cannot tell these cases apart.
    ''' </summary>
    Public Function TryGetObject(ByVal bucketName As String, ByVal key As String) As IO.Stream
        Try
            Return Me.GetObject(bucketName, key)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetUri(ByVal bucketName As String, ByVal key As String) As Uri

        ' Each call costs one extra GetBucketLocation request to S3.
        Dim bucketLocation = Me.GetBucketLocation(bucketName)
        Return $"https://{bucketName}.s3.{bucketLocation}.amazonaws.com/{key}".ToUri

    End Function

    Public Sub DeleteObject(obj As Amazon.S3.Model.S3Object)
        Me.DeleteObject(obj.BucketName, obj.Key)
    End Sub

    Public Sub DeleteObject(ByVal bucketName As String, ByVal key As String)
        Dim request As New Amazon.S3.Model.DeleteObjectRequest With {
            .BucketName = bucketName,
            .Key = key
        }
        Me.Client.DeleteObjectAsync(request).Wait()
    End Sub

    ''' <summary>
    ''' Lists at most one key that starts with the given key. The result is True for an exact match
    ''' and also for any longer key: "img" counts as existing when only "img/a.png" is present.
    ''' </summary>
    Public Function ExistsObject(ByVal bucketName As String, ByVal key As String) As Boolean
        Dim request As New Amazon.S3.Model.ListObjectsRequest With {
            .BucketName = bucketName,
            .Prefix = key,
            .MaxKeys = 1
        }
        Return Me.Client.ListObjectsAsync(request).Result.S3Objects.Count = 1
    End Function


    ''' <summary>
    ''' Copies within a single bucket. The copy always gets ReducedRedundancy storage and a
    ''' PublicRead ACL, whatever the source object had.
    ''' </summary>
    Public Sub CopyObject(ByVal bucketName As String, ByVal sourceKey As String, ByVal targetKey As String)
        Dim request As New Amazon.S3.Model.CopyObjectRequest With {
            .DestinationBucket = bucketName,
            .SourceBucket = bucketName,
            .SourceKey = sourceKey,
            .DestinationKey = targetKey,
            .StorageClass = Amazon.S3.S3StorageClass.ReducedRedundancy,
            .CannedACL = Amazon.S3.S3CannedACL.PublicRead
        }
        Me.Client.CopyObjectAsync(request).Wait()
    End Sub

    ''' <summary>
    ''' Lazy iterator: no request is sent until enumeration starts, and each further page is fetched
    ''' only when the previous page's keys have been consumed. Each key is passed through
    ''' TrimStartingSlash.
    ''' </summary>
    Public Iterator Function ListObjects(bucketName As String, Optional prefix As String = Nothing) As IEnumerable(Of String)
        Dim request As New Amazon.S3.Model.ListObjectsRequest With {
            .BucketName = bucketName,
            .Prefix = prefix
        }
        Dim response As Amazon.S3.Model.ListObjectsResponse
        Do
            response = Client.ListObjectsAsync(request).Result
            For Each obj In response.S3Objects
                Yield obj.Key.TrimStartingSlash()
            Next
            If response.IsTruncated Then
                ' When the response is truncated, the next request resumes from NextMarker.
                request.Marker = response.NextMarker
            Else
                ' Setting request to Nothing is the loop's only exit, and it happens once a
                ' response is not truncated.
                request = Nothing
            End If
        Loop Until request Is Nothing
    End Function

End Class
