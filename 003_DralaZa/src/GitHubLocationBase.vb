Imports System.IO
Imports Sydadex.Common
Imports Sydadex.Sql
Imports Octokit

Public MustInherit Class GitHubLocationBase
    Implements ILocation
    Public MustOverride Sub Delete() Implements ILocation.Delete

    ''' <summary>
    ''' Collects the Localizator of each location checked by Exists or read by ReadBytes. It is
    ''' shared by all instances and nothing here clears it.
    ''' </summary>
    <NoSerialize>
    Public Shared ReadOnly FilesReaded As List(Of String) = New List(Of String)

    Public Property RepositoryName As String
    Public Property RepositoryOwner As String
    Public Property Branch As String

    <NoSerialize>
    Protected ReadOnly Property Name As String
        Get
            Return Me.Path.PathName
        End Get
    End Property

    ReadOnly Property Localizator As String Implements ILocation.Localizator
        Get
            Return Uri.ToString
        End Get
    End Property

    <NoSerialize>
    Public ReadOnly Property Uri As Uri
        Get
            ' Every constructor strips the leading slash, which keeps this assertion true.
            NotExpectedException.Assert(Not Me.Path.StartsWith("/"), "Not expected.")
            Return BaseUri.CombineUrl(Me.Path)
        End Get
    End Property

    <NoSerialize>
    Public ReadOnly Property BaseUri As Uri
        Get
            Return New Uri($"github://{Me.RepositoryOwner}.{Me.RepositoryName}.{Me.Branch}")
        End Get
    End Property

    <NoSerialize>
    Public ReadOnly Property IsRoot As Boolean
        Get
            ' A null, empty or slashes-only path means the repository root.
            Return (Me.Path?.TrimEnd("/"c)).IsNullOrEmpty
        End Get
    End Property

    Public Property Path As String

    ''' <summary>
    ''' Setting copies the drive's three fields, and setting Nothing clears them; reading always
    ''' returns Nothing.
    ''' </summary>
    Public Property GitHub As GitHubDrive
        Get
            Return Nothing
        End Get
        Set(value As GitHubDrive)
            Me.RepositoryOwner = value?.RepositoryOwner
            Me.RepositoryName = value?.RepositoryName
            Me.Branch = value?.Branch
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(parent As GitHubDirectoryLocation, absolutePath As String)
        Me.RepositoryOwner = parent.RepositoryOwner
        Me.RepositoryName = parent.RepositoryName
        Me.Branch = parent.Branch
        Me.Path = absolutePath.TrimStartingSlash
    End Sub

    Public Sub New(path As GenericPathString)
        ' The host "cats.my.repo.main" gives owner "cats", branch "main" and repository "my.repo",
        ' because the middle labels are rejoined with dots. Fewer than three labels is rejected.
        Dim labels = path.Host.Split(".")
        If labels.Count >= 3 Then
            Me.RepositoryOwner = labels.First
            Me.RepositoryName = labels.Skip(1).AllButLast.Join(".")
            Me.Branch = labels.Last
        Else
            Throw New SydadexException(String.Format(Common.Language.Literals.TheValueIsNotAValidGithubAddressParameterBetweenParentheses, path.ToString))
        End If
        Me.Path = path.Path.TrimStartingSlash
    End Sub


    Public Function Exists() As Boolean Implements ILocation.Exists
        FilesReaded.Add(Me.Localizator)
        ' Any SHA counts as existing, including the "root" marker returned for the repository
        ' root.
        Return TryGetLocationSha() IsNot Nothing
    End Function


    Public Function ParentDirectory() As IDirectoryLocation Implements ILocation.ParentDirectory
        If Me.IsRoot Then Return Nothing
        Dim parentUri = Me.Uri.BaseUri.CombineUrl(Sql.ExtensionesDeString.TrimSlashes(Common.ExtensionesDeString.PathDirectory(Me.Path)))
        Return New GitHubDirectoryLocation(parentUri.ToDirectoryUri.ToString)
    End Function

    Protected Function CreateClient() As GitHubClient
        Return Config.Common.GitHubToken.OctokitClient
    End Function

    Friend Function TryGetLocationSha() As String
        Return [Try](Function() GetLocationSha(), Nothing)
    End Function

    Protected Function GetLocationSha(Optional client As GitHubClient = Nothing) As String
        If Not Me.IsRoot Then
            If client Is Nothing Then client = CreateClient()
            ' Non-root items are looked up among the parent's direct children. Paths are compared
            ' without their final slash, so the directory path "docs/" matches the listed entry
            ' "docs".
            Dim info = DirectCast(Me.ParentDirectory(), GitHubDirectoryLocation).
                GetFiles(SearchOption.TopDirectoryOnly).FirstOrDefault(Function(c) c.Path.TrimFinalSlash = Me.Path.TrimFinalSlash)
            If info Is Nothing Then Throw New SydadexException(String.Format(Common.Language.Literals.FileNotFoundParameter, Me.Path))
            Return info.Sha
        ElseIf ExtensionesDeDirectoryLocation.GetFilesTopDirectory(Me.Cast(Of GitHubDirectoryLocation)) IsNot Nothing Then
            Return "root" 'Sha root
        End If
        Return Nothing
    End Function

End Class
