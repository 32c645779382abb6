' Wraps the AWS SDK for .NET behind one AmazonClient that resolves credentials and a region, then
' passes itself to per-service wrappers so that each of them shares those settings. Credentials
' come from an explicit key, from a named profile in the SDK's credential store, or, on an EC2
' instance, from the access-key environment variables. When none of these resolve, anonymous
' credentials are used. AmazonProfiles reads and writes that store, and AmazonProperties reads
' environment variables and probes the instance metadata endpoint to decide whether the process
' runs on EC2. AmplifyClient turns the asynchronous Amplify calls into blocking ones for apps,
' branches, deployments and domains.
Imports System.Net.Mail
Imports System.Runtime.CompilerServices
Imports Amazon
Imports Amazon.Route53
Imports Amazon.Runtime
Imports Amazon.Runtime.CredentialManagement
Imports Amazon.S3
Imports Amazon.S3.Model
Imports Sydadex.Common
Imports Sydadex.Sql
Imports Microsoft.Extensions.Configuration
Imports Microsoft.Win32
Public Class AmazonClient
  Public Const SydadexPadDeploymentBucketName = "cronopad-temp-deployment"

  ''' <summary>
  ''' Starts as EUWest1; only the CredentialProfile constructor replaces it, taking the profile's
  ''' own Region, which may be Nothing.
  ''' </summary>
  Public ReadOnly Property Region As Amazon.RegionEndpoint = RegionEndpoint.EUWest1
  Public ReadOnly Property Credentials As AWSCredentials
  Public ReadOnly Property ProfileName As String

  Private _S3 As S3Client
  Public ReadOnly Property S3 As S3Client
    Get
      ' The factory builds the wrapper from this instance, so it picks up whatever Credentials and
      ' Region are set when SetIfNull runs it; the other service properties below follow the same
      ' pattern.
      Return _S3.SetIfNull(Function() New S3Client(Me))
    End Get
  End Property

  Private _Amplify As AmplifyClient
  Public ReadOnly Property Amplify As AmplifyClient
    Get
      Return _Amplify.SetIfNull(Function() New AmplifyClient(Me))
    End Get
  End Property

  Private _IdentityManagement As IdentityManagementClient
  Public ReadOnly Property IdentityManagement As IdentityManagementClient
    Get
      Return _IdentityManagement.SetIfNull(Function() New IdentityManagementClient(Me))
    End Get
  End Property

  Private _EC2 As EC2Client
  Public ReadOnly Property EC2 As EC2Client
    Get
      Return _EC2.SetIfNull(Function() New EC2Client(Me))
    End Get
  End Property

  Private _SimpleEmail As SimpleEmailClient
  Public ReadOnly Property SimpleEmail As SimpleEmailClient
    Get
      Return _SimpleEmail.SetIfNull(Function() New SimpleEmailClient(Me))
    End Get
  End Property

  Private _ElasticBeanstalk As ElasticBeanstalkClient
  Public ReadOnly Property ElasticBeanstalk As ElasticBeanstalkClient
    Get
      Return _ElasticBeanstalk.SetIfNull(Function() New ElasticBeanstalkClient(Me))
    End Get
  End Property

  Private _CertificateManagerClient As CertificateManagerClient
  Public ReadOnly Property CertificateManagerClient As CertificateManagerClient
    Get
      Return _CertificateManagerClient.SetIfNull(Function() New CertificateManagerClient(Me))
    End Get
  End Property

  Private _Route53Client As Route53Client
  Public ReadOnly Property Route53Client As Route53Client
    Get
      Return _Route53Client.SetIfNull(Function() New Route53Client(Me))
    End Get
  End Property

  Private _ELB As LoadBalancerClient
  Public ReadOnly Property ELB As LoadBalancerClient
    Get
      Return _ELB.SetIfNull(Function() New LoadBalancerClient(Me))
    End Get
  End Property

  ''' <summary>
  ''' The SDK leaves a response's empty lists as Nothing unless told otherwise; the clients here
  ''' read them as lists.
  ''' </summary>
  Shared Sub New()
    AWSConfigs.InitializeCollections = True
  End Sub

  ''' <summary>
  ''' Goes through DefaultProfile. If no profile matches, the credentials are anonymous, Region
  ''' stays EUWest1 and ProfileName stays Nothing.
  ''' </summary>
  Public Sub New()
    Me.New(AmazonProfiles.DefaultProfile)
  End Sub

  Public Sub New(awsProfileName As String)
    Me.New(AmazonProfiles.GetProfile(awsProfileName))
  End Sub

  Public Sub New(amazonCredentials As IAmazonCredentials)
    Me.New(GetCredentials(amazonCredentials))
  End Sub

  ''' <summary>
  ''' Every constructor ends in the AWSCredentials overload, which resets Region to EUWest1, so the
  ''' profile's region and name must be applied after that chained call, not before.
  ''' </summary>
  Public Sub New(profile As CredentialProfile)
    Me.New(GetCredentials(profile))
    If profile IsNot Nothing Then
      _Region = profile.Region
      _ProfileName = profile.Name
    End If
  End Sub

  Public Sub New(key As AmazonKey)
    Me.New(GetCredentials(key))
  End Sub

  Public Sub New(accountCredentials As AWSCredentials)
    _Credentials = accountCredentials
    _Region = RegionEndpoint.EUWest1
  End Sub

  ''' <summary>
  ''' IAmazonKey is tested first, so an object that implements both interfaces is treated as a key.
  ''' Nothing, other implementations and profile names missing from the store all fall through to
  ''' anonymous credentials.
  ''' </summary>
  Public Shared Function GetCredentials(amazonCredentials As IAmazonCredentials) As AWSCredentials
    If TypeOf amazonCredentials Is IAmazonKey Then
      Return GetCredentials(amazonCredentials.Cast(Of IAmazonKey))
    End If
    If TypeOf amazonCredentials Is IAmazonProfile Then
      Return GetCredentials(AmazonProfiles.GetProfile(amazonCredentials.Cast(Of IAmazonProfile).Name))
    End If
    Return AnonymousCredentials
  End Function

  Public Shared Function GetCredentials(amazonKey As IAmazonKey) As AWSCredentials
    If amazonKey Is Nothing Then
      Return AnonymousCredentials
    End If
    Return New BasicAWSCredentials(amazonKey.AccessKey, amazonKey.SecretKey)
  End Function

  Public Shared Function GetCredentials(profile As CredentialProfile) As AWSCredentials
    If profile Is Nothing Then
      Return AnonymousCredentials
    End If
    Dim source As ICredentialProfileSource = Nothing
    ' With no profile source passed, the credentials are built from the options stored in the
    ' profile itself.
    Return AWSCredentialsFactory.GetAWSCredentials(profile, source)
  End Function

  Private Shared ReadOnly Property AnonymousCredentials As AWSCredentials
    Get
      ' A new anonymous instance is returned on each access.
      Return New AnonymousAWSCredentials
    End Get
  End Property
End Class

Public MustInherit Class AmazonProfiles
  Implements IStatic


  ''' <summary>
  ''' Evaluated on every access. On EC2 it builds an in-memory profile named "aws" from the
  ''' environment keys. Elsewhere it looks up the profile named in the common configuration, and a
  ''' missing setting gives a Nothing name and usually a Nothing result.
  ''' </summary>
  Public Shared ReadOnly Property DefaultProfile As Amazon.Runtime.CredentialManagement.CredentialProfile
    Get
      If AmazonProperties.IsRunningOnAmazonEC2 Then
        Return AmazonProfiles.CreateProfile("aws", AmazonProperties.AccessKey, AmazonProperties.SecretKey, RegionEndpoint.EUWest1)
      End If
      Return GetProfile(Common.Config.Common.AmazonProfile?.Name)
    End Get
  End Property

  Public Shared Function GetProfile(profileName As String) As Amazon.Runtime.CredentialManagement.CredentialProfile
    ' If several stored profiles share the name, the first one listed wins. No match gives Nothing
    ' rather than an error.
    Return Profiles.Where(Function(p) p.Name = profileName).FirstOrDefault
  End Function

  Public Shared ReadOnly Property Profiles As IEnumerable(Of Amazon.Runtime.CredentialManagement.CredentialProfile)
    Get
      Try
        ' Any failure while reading the store yields an empty sequence, so GetProfile then returns
        ' Nothing instead of throwing.
        Return New NetSDKCredentialsFile().ListProfiles
      Catch ex As Exception
        Return {}
      End Try
    End Get
  End Property


  ''' <summary>
  ''' Registers a named credential profile in the default profile store.
  ''' </summary>
  Public Shared Sub RegisterProfile(profileName As String, accessKey As String, secretKey As String, ByVal region As Amazon.RegionEndpoint)
    Dim netSDKFile As New NetSDKCredentialsFile()
    netSDKFile.RegisterProfile(CreateProfile(profileName, accessKey, secretKey, region))
  End Sub

  ''' <summary>
  ''' Delete a named credential profile from the default profile store.
  ''' </summary>
  Public Shared Sub UnregisterProfile(ByVal profileName As String)
    Dim netSDKFile As New NetSDKCredentialsFile()
    netSDKFile.UnregisterProfile(profileName)
  End Sub

  ''' <summary>
  ''' The options carry only an access key and a secret key, so the profile holds plain key
  ''' credentials in the given region. RegisterProfile persists it, while DefaultProfile uses it
  ''' only in memory.
  ''' </summary>
  Public Shared Function CreateProfile(profileName As String, accessKey As String, secretKey As String, ByVal region As Amazon.RegionEndpoint)
    Dim options As New CredentialProfileOptions() With {
            .AccessKey = accessKey,
            .SecretKey = secretKey
        }
    Return New CredentialProfile(profileName, options) With {
        .Region = region
        }
  End Function

End Class
Public MustInherit Class AmazonProperties
  Implements IStatic
  'https://github.com/aws/aws-sdk-net-extensions-configuration/blob/master/src/Amazon.Extensions.Configuration.AmazonS3/S3ConfigurationSource.cs
  Private Shared ReadOnly Configuration As Microsoft.Extensions.Configuration.IConfigurationRoot

  ''' <summary>
  ''' Only environment variables are loaded, and only once, so variables changed later in the
  ''' process are not seen.
  ''' </summary>
  Shared Sub New()
    Dim builder As New Microsoft.Extensions.Configuration.ConfigurationBuilder
    builder.AddEnvironmentVariables()
    Configuration = builder.Build
  End Sub

  Public Shared ReadOnly Property MetadataUrl As Uri
    Get
      ' The link-local EC2 instance metadata endpoint, reachable only from inside an instance, unless
      ' the SDK's setting AWS_EC2_METADATA_SERVICE_ENDPOINT names another.
      Dim endpoint = If(Environment.GetEnvironmentVariable("AWS_EC2_METADATA_SERVICE_ENDPOINT"), "http://169.254.169.254").TrimEnd("/"c)
      Return $"{endpoint}/latest/meta-data/".ToUri
    End Get
  End Property

  Public Shared ReadOnly Property Properties As IEnumerable(Of String)
    Get
      ' Lists the top-level keys, which here are the environment variable names.
      Return Configuration.GetChildren.Select(Function(p) p.Key).ToList
    End Get
  End Property

  Public Shared ReadOnly Property IsRunningOnAmazonEC2 As Boolean
    Get
      ' The metadata endpoint is probed only on the first read. The answer is then kept in the
      ' nullable field for the rest of the process.
      If _isRunningOnAmazonEC2 Is Nothing Then
        _isRunningOnAmazonEC2 = MetadataUrl.TryStatusCode().IsSuccessStatusCode
      End If
      Return _isRunningOnAmazonEC2.Value
    End Get
  End Property
  Private Shared _isRunningOnAmazonEC2 As Boolean?

  ''' <summary>
  ''' A missing key returns the default of T (Nothing for String). Otherwise the raw string is
  ''' converted to T.
  ''' </summary>
  Public Shared Function GetValue(Of T)(key As String) As T
    Dim value = Configuration.GetSection(key)?.Value
    If value IsNot Nothing Then
      Return value.ConvertTo(Of T)()
    End If

    Return GetType(T).DefaultValue
  End Function

  Public Shared ReadOnly Property Description As String
    Get
      Return GetValue(Of String)("Description")
    End Get
  End Property

  Public Shared ReadOnly Property AccessKey As String
    Get
      ' These are the SDK's standard environment variable names for key credentials, read by
      ' DefaultProfile on EC2.
      Return GetValue(Of String)("AWS_ACCESS_KEY_ID")
    End Get
  End Property

  Public Shared ReadOnly Property SecretKey As String
    Get
      Return GetValue(Of String)("AWS_SECRET_ACCESS_KEY")
    End Get
  End Property

End Class
Public Class AmplifyClient
  Public ReadOnly Property Client As Amazon.Amplify.AmazonAmplifyClient
  Public Sub New(parent As AmazonClient)
    ' Built once from the parent's credentials and region as they stand at construction.
    Me.Client = New Amazon.Amplify.AmazonAmplifyClient(parent.Credentials, parent.Region)
  End Sub
  Public Function ListApps() As List(Of Amazon.Amplify.Model.App)
    Dim request As New Amazon.Amplify.Model.ListAppsRequest With {
        .MaxResults = 100 ' Max
    }
    Dim result = Client.ListAppsAsync(request).Result
    Return result.Apps.OrderBy(Function(a) a.Name).ToList
  End Function

  Public Function ExistsApp(appName As String) As Boolean
    Return TryGetApp(appName) IsNot Nothing
  End Function

  Public Function TryGetApp(appName As String) As Amazon.Amplify.Model.App
    Try
      Return GetApp(appName)
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Function GetApp(appName As String) As Amazon.Amplify.Model.App
    ' Each lookup lists the apps again. Two apps matching the name make SingleOrDefault throw.
    Return ListApps.Where(Function(app) app.Name.EsEquivalente(appName)).SingleOrDefault
  End Function

  Public Function CreateApp(appName As String) As Amazon.Amplify.Model.App
    Dim request As New Amazon.Amplify.Model.CreateAppRequest With {
    .Name = appName
  }
    Dim createAppResponse = Client.CreateAppAsync(request).Result
    Return createAppResponse.App
  End Function

  Public Function ExistsBranch(appId As String, branchName As String) As Boolean
    ' An exact string comparison, unlike GetApp's EsEquivalente match on app names.
    Return ListBranches(appId).Any(Function(br) br.BranchName = branchName)
  End Function

  Public Function ListBranches(appId As String) As List(Of Amazon.Amplify.Model.Branch)
    Dim result As New List(Of Amazon.Amplify.Model.Branch)
    Dim nextToken As Object = Nothing
    ' Requests pages of 50 and follows NextToken until the service returns none, so every branch
    ' is collected. An app with no branches still needs one call.
    Do
      Dim request As New Amazon.Amplify.Model.ListBranchesRequest With {
            .AppId = appId,
            .MaxResults = 50,
            .NextToken = nextToken
        }
      Dim response = Client.ListBranchesAsync(request).Result
      result.AddRange(response.Branches)
      nextToken = response.NextToken
    Loop While nextToken IsNot Nothing
    Return result
  End Function

  Public Function CreateBranch(app As Amazon.Amplify.Model.App, branchName As String) As Amazon.Amplify.Model.Branch
    Return CreateBranch(app.AppId, branchName)
  End Function

  Public Sub StartDeployment(app As Amazon.Amplify.Model.App, branch As Amazon.Amplify.Model.Branch, url As Uri)
    StartDeployment(app.AppId, branch.BranchName, url)
  End Sub

  Public Sub StartDeployment(appId As String, branchName As String, url As Uri)
    Dim request As New Amazon.Amplify.Model.StartDeploymentRequest With {
      .AppId = appId,
      .BranchName = branchName,
      .SourceUrl = url.ToString
    }
    ' Blocks until the service accepts the request. The deployment itself then runs on the service
    ' side.
    Client.StartDeploymentAsync(request).Wait()
  End Sub

  Public Function CreateBranch(appId As String, branchName As String) As Amazon.Amplify.Model.Branch
    Dim request As New Amazon.Amplify.Model.CreateBranchRequest With {
          .AppId = appId,
          .BranchName = branchName
        }
    Dim response = Client.CreateBranchAsync(request).Result
    Return response.Branch
  End Function

  Public Sub UpdateBasicAuth(appId As String, branchName As String, enableBasicAuth As Boolean, user As String, password As String)
    Dim request As New Amazon.Amplify.Model.UpdateBranchRequest With {
      .AppId = appId,
      .BranchName = branchName,
      .EnableBasicAuth = enableBasicAuth
    }
    ' Credentials are sent only when enabling. For example, user "a" with password "b" sends "a:b"
    ' encoded in Base64, while disabling sends the flag alone.
    If request.EnableBasicAuth Then
      request.BasicAuthCredentials = $"{user}:{password}".EncodeBase64
    End If
    Client.UpdateBranchAsync(request).Wait()
  End Sub

  Public Sub DeleteBranch(appId As String, branchName As String)
    Dim request As New Amazon.Amplify.Model.DeleteBranchRequest With {
      .AppId = appId,
      .BranchName = branchName
    }
    Client.DeleteBranchAsync(request).Wait()
  End Sub

  Public Sub DeleteApp(app As Amazon.Amplify.Model.App)
    DeleteApp(app.AppId)
  End Sub

  Public Sub DeleteApp(appId As String)
    Dim request As New Amazon.Amplify.Model.DeleteAppRequest With {
      .AppId = appId
      }
    Client.DeleteAppAsync(request).Wait()
  End Sub

  Public Shared Function IsValidBranchName(name As String) As Boolean
    ' Accepts only letters, digits, underscore, dot and hyphen.
    Return name.MatchesCharPattern("a-zA-Z0-9_\.\-")
  End Function

  Public Function ListDomainAssociations(appId As String) As List(Of Amazon.Amplify.Model.DomainAssociation)
    Dim request As New Amazon.Amplify.Model.ListDomainAssociationsRequest With {
      .AppId = appId
    }
    ' A single request with no paging token, so only the first page of associations is returned.
    Dim response = Client.ListDomainAssociationsAsync(request).Result
    Return response.DomainAssociations
  End Function

  Public Class AmplifyBranchInfo
    Private ownerClient As AmplifyClient
    Public Property AppId As String
    Public Property AppName As String
    Public Property BranchName As String
    ''' <summary>
    ''' Calls the service on every read. It returns the association's domain for the first subdomain
    ''' bound to this branch, prefixed when a prefix exists (prefix "dev" on "example.com" gives
    ''' "dev.example.com"). It returns Nothing if no subdomain names the branch.
    ''' </summary>
    Public ReadOnly Property Domain As String
      Get
        For Each domainAssociation In ownerClient.ListDomainAssociations(AppId)
          Dim result = domainAssociation.DomainName
          For Each subDomain In domainAssociation.SubDomains
            If subDomain.SubDomainSetting?.BranchName = BranchName Then
              If subDomain.SubDomainSetting.Prefix IsNot Nothing Then
                result = $"{subDomain.SubDomainSetting.Prefix}.{result}"
              End If
              Return result
            End If
          Next
        Next
        Return Nothing
      End Get
    End Property
    Public ReadOnly Property CNAME As String
      Get
        Dim dom = Domain
        If dom Is Nothing Then Return Nothing
        ' Each read repeats the Domain lookup, so reading both properties costs two service calls.
        Return dom.Cname
      End Get
    End Property
    Public Property Repository As String
    Public Property DeployDate As Date?
    Public Sub New(app As Amazon.Amplify.Model.App, branch As Amazon.Amplify.Model.Branch, client As AmplifyClient)
      AppId = app.AppId
      AppName = app.Name
      BranchName = branch.BranchName
      Me.ownerClient = client
      ' The null-conditional chain leaves Repository as Nothing when the app has no repository or
      ' TryToUri yields Nothing.
      Me.Repository = app.Repository?.TryToUri?.AbsolutePath.TrimSlashes
      ' Taken from the app's production branch, not from the branch passed in, so every branch of
      ' one app gets the same date.
      Me.DeployDate = app.ProductionBranch?.LastDeployTime
    End Sub
  End Class

  ''' <summary>
  ''' Lazy: each app's branches are fetched only when enumeration reaches that app, and the app list
  ''' is subject to ListApps' single page.
  ''' </summary>
  Public Iterator Function AllBranches() As IEnumerable(Of AmplifyBranchInfo)
    For Each app In ListApps()
      For Each branch In ListBranches(app.AppId)
        Yield New AmplifyBranchInfo(app, branch, Me)
      Next
    Next
  End Function

End Class
