' Stand-in for the AWSSDK.Amplify package, which no registry serves here: only the members the
' DralaZa library (and its tests) call. The local AWS server has no Amplify, so this stand-in
' keeps the service's state itself: in memory, shared by every client in the process, guarded by
' one lock, with no HTTP. Apps and branches are listed in creation order; every call returns
' fresh copies of the stored objects. Errors come back as faulted tasks, like a service error.

Imports System.Net
Imports System.Threading.Tasks
Imports Amazon.Amplify.Model

Namespace Amazon.Amplify

    ''' <summary>
    ''' A refused Amplify call. ErrorCode is "NotFoundException" (status 404) for an unknown app or
    ''' branch, "BadRequestException" (status 400) for a bad request such as a duplicate branch.
    ''' </summary>
    Public Class AmazonAmplifyException
        Inherits Amazon.Runtime.AmazonServiceException

        Public Sub New(message As String, errorCode As String, statusCode As HttpStatusCode)
            MyBase.New(message, Amazon.Runtime.ErrorType.Sender, errorCode, Guid.NewGuid().ToString(), statusCode)
        End Sub

        ''' <summary>
        ''' The AWS SDK throws typed subclasses such as NotFoundException and BadRequestException,
        ''' while this stub always throws the base AmazonAmplifyException and sets only ErrorCode. A
        ''' catch written for a subclass would not catch these errors here.
        ''' </summary>
        Friend Shared Function NotFound(message As String) As AmazonAmplifyException
            Return New AmazonAmplifyException(message, "NotFoundException", HttpStatusCode.NotFound)
        End Function

        Friend Shared Function BadRequest(message As String) As AmazonAmplifyException
            Return New AmazonAmplifyException(message, "BadRequestException", HttpStatusCode.BadRequest)
        End Function
    End Class

    Public Class AmazonAmplifyClient

        ' ---- process-wide state ----
        Private NotInheritable Class AppState
            Public AppId As String
            Public Name As String
            Public Repository As String
            Public LastDeployTime As Date?
            Public ReadOnly Branches As New List(Of Branch)
            Public ReadOnly Domains As New List(Of DomainAssociation)
        End Class

        Private Shared ReadOnly Gate As New Object()
        Private Shared ReadOnly Apps As New List(Of AppState)
        Private Shared ReadOnly Ids As New Random()

        ''' <summary>
        ''' The credentials and region are ignored. The SDK client signs each request with the
        ''' credentials and sends it to the region's endpoint, but here every client shares the same
        ''' in-memory state.
        ''' </summary>
        Public Sub New(credentials As Amazon.Runtime.AWSCredentials, region As Amazon.RegionEndpoint)
        End Sub

        ' ---- apps ----

        Public Function ListAppsAsync(request As ListAppsRequest) As Task(Of ListAppsResponse)
            ' The service's ListApps returns pages with a NextToken, but this stub never reads or
            ' returns a token. A MaxResults above 0 therefore yields only the first page, with no
            ' way to reach the rest.
            Return Run(Function()
                           Dim all = Apps.Select(Function(a) CopyApp(a)).ToList()
                           Return New ListAppsResponse With {.Apps = Paginate(all, request?.MaxResults, Nothing, Nothing)}
                       End Function)
        End Function

        Public Function CreateAppAsync(request As CreateAppRequest) As Task(Of CreateAppResponse)
            Return Run(Function()
                           If String.IsNullOrWhiteSpace(request?.Name) Then Throw AmazonAmplifyException.BadRequest("Name is required.")
                           Dim app As New AppState With {.AppId = NewAppId(), .Name = request.Name}
                           Apps.Add(app)
                           Return New CreateAppResponse With {.App = CopyApp(app)}
                       End Function)
        End Function

        Public Function DeleteAppAsync(request As DeleteAppRequest) As Task(Of DeleteAppResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           Apps.Remove(app)
                           Return New DeleteAppResponse With {.App = CopyApp(app)}
                       End Function)
        End Function

        ''' <summary>Records a deployment: the app's ProductionBranch gets LastDeployTime = now (UTC).</summary>
        Public Function StartDeploymentAsync(request As StartDeploymentRequest) As Task(Of StartDeploymentResponse)
            ' SourceUrl is ignored and no deployment job is run or returned. The stub only checks
            ' that the branch exists and stamps the app's time, whereas the service deploys from
            ' the request's source.
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           FindBranch(app, request.BranchName)
                           app.LastDeployTime = DateTime.UtcNow
                           Return New StartDeploymentResponse()
                       End Function)
        End Function

        ' ---- branches ----

        ''' <summary>Pages of at most MaxResults (0 means all); NextToken is Nothing on the last page.</summary>
        Public Function ListBranchesAsync(request As ListBranchesRequest) As Task(Of ListBranchesResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           Dim all = app.Branches.Select(Function(b) CopyBranch(b)).ToList()
                           Dim nextToken As String = Nothing
                           Dim page = Paginate(all, request.MaxResults, request.NextToken, nextToken)
                           Return New ListBranchesResponse With {.Branches = page, .NextToken = nextToken}
                       End Function)
        End Function

        Public Function CreateBranchAsync(request As CreateBranchRequest) As Task(Of CreateBranchResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           If String.IsNullOrWhiteSpace(request.BranchName) Then Throw AmazonAmplifyException.BadRequest("BranchName is required.")
                           If app.Branches.Any(Function(b) b.BranchName = request.BranchName) Then
                               Throw AmazonAmplifyException.BadRequest($"Branch {request.BranchName} already exists in app {app.AppId}.")
                           End If
                           Dim branch As New Branch With {.BranchName = request.BranchName}
                           app.Branches.Add(branch)
                           Return New CreateBranchResponse With {.Branch = CopyBranch(branch)}
                       End Function)
        End Function

        ''' <summary>Stores EnableBasicAuth and BasicAuthCredentials on the branch.</summary>
        Public Function UpdateBranchAsync(request As UpdateBranchRequest) As Task(Of UpdateBranchResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           Dim branch = FindBranch(app, request.BranchName)
                           ' Both fields are always overwritten, so a request that leaves
                           ' BasicAuthCredentials unset clears the stored value. The service
                           ' leaves unsent fields as they were.
                           branch.EnableBasicAuth = request.EnableBasicAuth
                           branch.BasicAuthCredentials = request.BasicAuthCredentials
                           Return New UpdateBranchResponse With {.Branch = CopyBranch(branch)}
                       End Function)
        End Function

        Public Function DeleteBranchAsync(request As DeleteBranchRequest) As Task(Of DeleteBranchResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           Dim branch = FindBranch(app, request.BranchName)
                           app.Branches.Remove(branch)
                           Return New DeleteBranchResponse With {.Branch = CopyBranch(branch)}
                       End Function)
        End Function

        ' ---- domain associations ----

        Public Function ListDomainAssociationsAsync(request As ListDomainAssociationsRequest) As Task(Of ListDomainAssociationsResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           Return New ListDomainAssociationsResponse With {
                               .DomainAssociations = app.Domains.Select(Function(d) CopyDomain(d)).ToList()
                           }
                       End Function)
        End Function

        ''' <summary>Each setting's branch must exist; one association per domain name and app.</summary>
        Public Function CreateDomainAssociationAsync(request As CreateDomainAssociationRequest) As Task(Of CreateDomainAssociationResponse)
            Return Run(Function()
                           Dim app = FindApp(request?.AppId)
                           If String.IsNullOrWhiteSpace(request.DomainName) Then Throw AmazonAmplifyException.BadRequest("DomainName is required.")
                           If app.Domains.Any(Function(d) String.Equals(d.DomainName, request.DomainName, StringComparison.OrdinalIgnoreCase)) Then
                               Throw AmazonAmplifyException.BadRequest($"Domain {request.DomainName} is already associated with app {app.AppId}.")
                           End If
                           Dim domain As New DomainAssociation With {.DomainName = request.DomainName}
                           For Each setting In If(request.SubDomainSettings, New List(Of SubDomainSetting))
                               If setting Is Nothing Then Continue For
                               FindBranch(app, setting.BranchName)
                               domain.SubDomains.Add(New SubDomain With {
                                   .SubDomainSetting = New SubDomainSetting With {.BranchName = setting.BranchName, .Prefix = setting.Prefix}
                               })
                           Next
                           app.Domains.Add(domain)
                           Return New CreateDomainAssociationResponse With {.DomainAssociation = CopyDomain(domain)}
                       End Function)
        End Function

        ' ---- helpers (called with the lock held) ----

        ' Runs the body under the lock; a thrown exception becomes a faulted task.
        Private Shared Function Run(Of T)(body As Func(Of T)) As Task(Of T)
            Try
                SyncLock Gate
                    Return Task.FromResult(body())
                End SyncLock
            Catch ex As Exception
                Return Task.FromException(Of T)(ex)
            End Try
        End Function

        Private Shared Function FindApp(appId As String) As AppState
            If String.IsNullOrWhiteSpace(appId) Then Throw AmazonAmplifyException.BadRequest("AppId is required.")
            Dim app = Apps.FirstOrDefault(Function(a) a.AppId = appId)
            If app Is Nothing Then Throw AmazonAmplifyException.NotFound($"App {appId} not found.")
            Return app
        End Function

        Private Shared Function FindBranch(app As AppState, branchName As String) As Branch
            If String.IsNullOrWhiteSpace(branchName) Then Throw AmazonAmplifyException.BadRequest("BranchName is required.")
            Dim branch = app.Branches.FirstOrDefault(Function(b) b.BranchName = branchName)
            If branch Is Nothing Then Throw AmazonAmplifyException.NotFound($"Branch {branchName} not found in app {app.AppId}.")
            Return branch
        End Function

        ' The token is the index of the page's first item, as text.
        Private Shared Function Paginate(Of TItem)(all As List(Of TItem), maxResults As Integer?, token As String, ByRef nextToken As String) As List(Of TItem)
            Dim start = 0
            If Not String.IsNullOrEmpty(token) Then
                If Not Integer.TryParse(token, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, start) OrElse start > all.Count Then
                    Throw AmazonAmplifyException.BadRequest($"Invalid nextToken {token}.")
                End If
            End If
            Dim size = If(maxResults.GetValueOrDefault() > 0, maxResults.Value, all.Count)
            Dim page = all.Skip(start).Take(size).ToList()
            nextToken = If(start + page.Count < all.Count, (start + page.Count).ToString(Globalization.CultureInfo.InvariantCulture), Nothing)
            Return page
        End Function

        Private Shared Function NewAppId() As String
            Const Chars As String = "abcdefghijklmnopqrstuvwxyz0123456789"
            Do
                Dim id = "d" & New String(Enumerable.Range(0, 13).Select(Function(i) Chars(Ids.Next(Chars.Length))).ToArray())
                If Not Apps.Any(Function(a) a.AppId = id) Then Return id
            Loop
        End Function

        Private Shared Function CopyApp(app As AppState) As App
            Return New App With {
                .AppId = app.AppId,
                .Name = app.Name,
                .Repository = app.Repository,
                .ProductionBranch = If(app.LastDeployTime.HasValue, New ProductionBranch With {.LastDeployTime = app.LastDeployTime}, Nothing)
            }
        End Function

        Private Shared Function CopyBranch(branch As Branch) As Branch
            Return New Branch With {
                .BranchName = branch.BranchName,
                .EnableBasicAuth = branch.EnableBasicAuth,
                .BasicAuthCredentials = branch.BasicAuthCredentials
            }
        End Function

        Private Shared Function CopyDomain(domain As DomainAssociation) As DomainAssociation
            Dim copy As New DomainAssociation With {.DomainName = domain.DomainName}
            For Each s In domain.SubDomains
                copy.SubDomains.Add(New SubDomain With {
                    .SubDomainSetting = New SubDomainSetting With {.BranchName = s.SubDomainSetting.BranchName, .Prefix = s.SubDomainSetting.Prefix}
                })
            Next
            Return copy
        End Function

    End Class

End Namespace

Namespace Amazon.Amplify.Model

    Public Class App
        Public Property AppId As String
        Public Property Name As String
        Public Property Repository As String
        ''' <summary>Nothing until the app's first deployment.</summary>
        Public Property ProductionBranch As ProductionBranch
    End Class

    Public Class ProductionBranch
        ''' <summary>UTC time of the app's last StartDeployment.</summary>
        Public Property LastDeployTime As Date?
    End Class

    Public Class Branch
        Public Property BranchName As String
        Public Property EnableBasicAuth As Boolean
        Public Property BasicAuthCredentials As String
    End Class

    Public Class DomainAssociation
        Public Property DomainName As String
        Public Property SubDomains As New List(Of SubDomain)
    End Class

    Public Class SubDomain
        Public Property SubDomainSetting As SubDomainSetting
    End Class

    Public Class SubDomainSetting
        Public Property BranchName As String
        Public Property Prefix As String
    End Class

    Public Class ListAppsRequest
        ''' <summary>Page size; 0 means all.</summary>
        Public Property MaxResults As Integer
    End Class

    Public Class ListAppsResponse
        Public Property Apps As New List(Of App)
    End Class

    Public Class CreateAppRequest
        Public Property Name As String
    End Class

    Public Class CreateAppResponse
        Public Property App As App
    End Class

    Public Class DeleteAppRequest
        Public Property AppId As String
    End Class

    Public Class DeleteAppResponse
        Public Property App As App
    End Class

    Public Class StartDeploymentRequest
        Public Property AppId As String
        Public Property BranchName As String
        Public Property SourceUrl As String
    End Class

    Public Class StartDeploymentResponse
    End Class

    Public Class ListBranchesRequest
        Public Property AppId As String
        ''' <summary>Page size; 0 means all.</summary>
        Public Property MaxResults As Integer
        Public Property NextToken As String
    End Class

    Public Class ListBranchesResponse
        Public Property Branches As New List(Of Branch)
        ''' <summary>Nothing on the last page.</summary>
        Public Property NextToken As String
    End Class

    Public Class CreateBranchRequest
        Public Property AppId As String
        Public Property BranchName As String
    End Class

    Public Class CreateBranchResponse
        Public Property Branch As Branch
    End Class

    Public Class UpdateBranchRequest
        Public Property AppId As String
        Public Property BranchName As String
        Public Property EnableBasicAuth As Boolean
        Public Property BasicAuthCredentials As String
    End Class

    Public Class UpdateBranchResponse
        Public Property Branch As Branch
    End Class

    Public Class DeleteBranchRequest
        Public Property AppId As String
        Public Property BranchName As String
    End Class

    Public Class DeleteBranchResponse
        Public Property Branch As Branch
    End Class

    Public Class ListDomainAssociationsRequest
        Public Property AppId As String
    End Class

    Public Class ListDomainAssociationsResponse
        Public Property DomainAssociations As New List(Of DomainAssociation)
    End Class

    Public Class CreateDomainAssociationRequest
        Public Property AppId As String
        Public Property DomainName As String
        Public Property SubDomainSettings As New List(Of SubDomainSetting)
    End Class

    Public Class CreateDomainAssociationResponse
        Public Property DomainAssociation As DomainAssociation
    End Class

End Namespace
