' Represents a folder inside a GitHub repository branch and serves listing, combining and deletion
' requests through the Octokit contents API. All listing goes through the Friend GetFiles. It
' fetches one level of repository content and, when asked, recurses into each subdirectory with
' the same client. The public listing methods then filter its RepositoryContent results and wrap
' them as file or directory locations. Child locations inherit owner, repository and branch from
' this instance, and directory paths always end in one slash.
Imports System.IO
Imports Sydadex.Common
Imports Sydadex.Sql
Imports Octokit
<SDL("GITHUB DIRECTORY LOCATION")> _
Public Class GitHubDirectoryLocation
    Inherits GitHubLocationBase
    Implements IDirectoryLocation

    Public Sub New(parent As GitHubDirectoryLocation, absolutePath As String)
        ' Slashes are trimmed and exactly one trailing slash is added, so "/docs/img" and
        ' "docs/img/" both become "docs/img/" once the base constructor drops any leading slash.
        MyBase.New(parent, Sql.ExtensionesDeString.TrimSlashes(absolutePath) & "/")
    End Sub

    Public Sub New(path As GenericPathString)
        MyBase.New(path)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property DirectoryName As String Implements IDirectoryLocation.DirectoryName
        Get
            Return Name
        End Get
    End Property

    Public Sub Create() Implements IDirectory.Create

    End Sub


    Public Overrides Sub Delete() Implements ILocation.Delete
        Dim files = ExtensionesDeDirectoryLocation.GetFilesTopDirectory(Me)
        If files.Count = 1 Then
            files.Single().Delete()
        ElseIf files.Count > 0 Then
            Throw New NotImplementedException
        End If
    End Sub
    ''' <summary>
    ''' The combined URL path is decoded so escaped characters such as %20 reach the API as literal
    ''' characters; CombineDirectory does the same.
    ''' </summary>
    Public Function Combine(filePath As String) As IFileLocation Implements IDirectoryLocation.Combine
        ' The combined AbsolutePath starts with a slash, which the base constructor strips: "a
        ' b.txt" under "docs/" gives "/docs/a%20b.txt", then the path "docs/a b.txt".
        Dim file = Sql.ExtensionesDeString.TrimSlashes(filePath)
        Return New GitHubFileLocation(Me, Common.ExtensionesDeString.UrlDecode(ExtensionesDeUri.CombineUrl(Uri, file).AbsolutePath))
    End Function

    Public Function CombineDirectory(directoryPath As String) As IDirectoryLocation Implements IDirectoryLocation.CombineDirectory
        Dim directory = Sql.ExtensionesDeString.TrimSlashes(directoryPath)
        Return New GitHubDirectoryLocation(Me, Common.ExtensionesDeString.UrlDecode(ExtensionesDeUri.CombineUrl(Uri, directory).AbsolutePath))
    End Function

    Public Function GetFiles(pattern As String, mode As IO.SearchOption) As IEnumerable(Of IFileLocation) Implements IDirectoryLocation.GetFiles
        ' The full listing runs before filtering, so with AllDirectories the wildcard is matched
        ' against bare names at every depth. Directories are dropped, and each match is wrapped
        ' with its full repository path.
        Return GetFiles(mode).Where(Function(c) c.Type <> ContentType.Dir AndAlso Common.ExtensionesDeString.MatchWildCards(c.Name, pattern)).Select(Function(content) New GitHubFileLocation(Me, content.Path)).ToList
    End Function

    Public Function GetDirectories() As IEnumerable(Of IDirectoryLocation) Implements IDirectoryLocation.GetDirectories
        ' Only direct children of type Dir are kept, and each one gets its trailing slash from the
        ' parent-based constructor.
        Return GetFiles(SearchOption.TopDirectoryOnly).Where(Function(c) c.Type = ContentType.Dir).Select(Function(content) New GitHubDirectoryLocation(Me, content.Path)).ToList
    End Function

    Public Function GetAllPaths() As IEnumerable(Of String) Implements IDirectoryLocation.GetAllPaths
        ' No type filter is applied, so directory entries appear alongside files.
        Return GetFiles(SearchOption.AllDirectories).Select(Function(content) content.UsablePath)
    End Function

    ''' <summary>
    ''' The caller's client is passed down the whole recursion, so a single client serves every
    ''' level, and each level blocks on its API call.
    ''' </summary>
    Friend Function GetFiles(mode As SearchOption, Optional client As GitHubClient = Nothing) As IEnumerable(Of RepositoryContent)
        If client Is Nothing Then client = CreateClient()
        Dim trimmedPath = Me.Path?.TrimEnd("/"c)
        Dim list As IReadOnlyList(Of RepositoryContent)

        Try
            ' An empty path after trimming means the repository root, which needs the overload
            ' that takes no path argument.
            If trimmedPath.IsNullOrEmpty Then
                list = client.Repository.Content.GetAllContentsByRef(RepositoryOwner, RepositoryName, Branch).Result
            Else
                list = client.Repository.Content.GetAllContentsByRef(RepositoryOwner, RepositoryName, trimmedPath, Branch).Result
            End If
        Catch ex As AggregateException
            ' The error names the path, or "owner/repo" for the root; for example, the root of
            ' repository dogs owned by cats is reported as "cats/dogs".
            Dim name = {trimmedPath.NullIfEmpty, $"{RepositoryOwner}/{RepositoryName}"}.FirstNotNull
            Throw New SydadexException(String.Format(Common.Language.Literals.CouldNotAccessToParameter, name), ex.RelevantException, False)
        End Try

        Dim ret As New List(Of RepositoryContent)
        For Each file In list
            ret.Add(file)
            ' The walk is depth-first: each directory entry is added before its descendants, so a
            ' folder is always followed by its contents.
            If file.Type = ContentType.Dir AndAlso mode = IO.SearchOption.AllDirectories Then
                Dim subdirectory = New GitHubDirectoryLocation(Me, file.Path)
                ret.AddRange(subdirectory.GetFiles(IO.SearchOption.AllDirectories, client))
            End If
        Next
        Return ret
    End Function
End Class
