' Reads, writes and deletes a single file in a GitHub repository branch, blocking on each Octokit
' call. Each operation first finds the file's blob SHA through the base class, which lists the
' parent directory. Whether a SHA was found decides between "created" and "edited" commit
' messages, and reads return Nothing when it is empty. Text goes through the contents API in one
' request. Bytes go through the Git data API in order: blob, tree, commit, then a branch-reference
' update. Public members unwrap AggregateException so callers see the underlying failure.
Imports Octokit
Imports Sydadex.Common
Imports Sydadex.Sql
Imports System.IO

<SDL("GITHUB LOCATION"), MarkAttribute(CustomProtocols.GitHub)> _
Public Class GitHubFileLocation
    Inherits GitHubLocationBase
    Implements IFileLocation
    Implements IWritableText

    Public ReadOnly Property FileName As String Implements IFileLocation.FileName
        Get
            Return Name
        End Get
    End Property

    Public Property IsReadOnly As Boolean Implements IWritableUnit.IsReadOnly, IWritableText.IsReadOnly

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(parent As GitHubDirectoryLocation, absolutePath As String)
        MyBase.New(parent, absolutePath)
    End Sub

    Public Sub New(path As String)
        Me.New(New GenericPathString(path))
    End Sub

    Public Sub New(path As GenericPathString)
        MyBase.New(path)
    End Sub

    Public Sub WriteBytes(content() As Byte) Implements IWriteBytes.WriteBytes
        Dim s = Convert.ToBase64String(content)
        ' Blocking .Result calls wrap failures in AggregateException, so only the relevant inner
        ' exception is rethrown.
        Try
            WriteBytes(Me.Path, content)
        Catch ex As AggregateException
            Throw ex.RelevantException
        End Try
    End Sub

    Private Sub WriteBytes(filePath As String, content() As Byte)
        Dim client = CreateClient()
        ' Finding a SHA means the file already exists on the branch. Here it only chooses the
        ' commit message; the tree entry adds or replaces the path either way.
        Dim sha = TryGetLocationSha()
        Dim base64Content = Convert.ToBase64String(content)
        Dim message As String
        If sha.IsNotNullOrEmpty Then
            message = String.Format(Common.Language.Literals.EditedFileParameterBetweenAccents, filePath)
        Else
            message = String.Format(Common.Language.Literals.CreatedFileParameterBetweenAccents, filePath)
        End If

        Dim blob As New NewBlob With {
            .Content = base64Content,
            .Encoding = EncodingType.Base64
            }
        Dim newBlob = client.Git.Blob.Create(Me.RepositoryOwner, Me.RepositoryName, blob).Result
        ' This upload posts with a three-minute timeout, and its returned SHA is the one the tree
        ' entry uses.
        Dim postBlob = client.Connection.Post(Of BlobReference)(ApiUrls.Blobs(Me.RepositoryOwner, Me.RepositoryName), blob, Nothing, Nothing, TimeSpan.FromMinutes(3), Nothing).Result.Body
        ' Reads the branch head, so the new tree builds on the latest commit and that commit
        ' becomes the new commit's parent.
        Dim branchRefName = $"heads/{Me.Branch}".NoTranslate
        Dim branchRef = client.Git.Reference.Get(Me.RepositoryOwner, Me.RepositoryName, branchRefName).Result
        Dim oldCommit = client.Git.Commit.Get(Me.RepositoryOwner, Me.RepositoryName, branchRef.Object.Sha).Result

        Dim newTree As New NewTree With {
            .BaseTree = oldCommit.Sha
        }
        ' Mode 100755 records an executable blob at filePath. Because the entry overlays the base
        ' tree, every other path keeps its content.
        newTree.Tree.Add(New NewTreeItem With {
                .Path = filePath,
                .Mode = "100755",
                .Type = TreeType.Blob,
                .Sha = postBlob.Sha
        })
        Dim postTree = client.Git.Tree.Create(Me.RepositoryOwner, Me.RepositoryName, newTree).Result

        'create commit
        Dim newCommit As New NewCommit(message, postTree.Sha, branchRef.Object.Sha)
        Dim postCommit = client.Git.Commit.Create(Me.RepositoryOwner, Me.RepositoryName, newCommit).Result

        ' Moves the branch to the new commit; the blob, tree and commit created above do not
        ' appear on the branch until this last step succeeds.
        client.Git.Reference.Update(Me.RepositoryOwner, Me.RepositoryName, branchRefName, New ReferenceUpdate(postCommit.Sha)).Wait()
    End Sub

    Public Sub WriteText(content As String, Optional engine As EngineContext = Nothing) Implements IWriteText.WriteText
        Try
            WriteText(Me.Path, content)
        Catch ex As AggregateException
            Throw ex.RelevantException
        End Try
    End Sub

    ''' <summary>
    ''' An update needs the current SHA and a create does not. The final True argument asks Octokit
    ''' to base64-encode the text. Returns the SHA of the written content.
    ''' </summary>
    Private Function WriteText(filePath As String, content As String) As String
        Dim client = CreateClient()
        Dim sha = TryGetLocationSha()
        Dim changeTask As Task(Of RepositoryContentChangeSet)
        If sha.IsNotNullOrEmpty Then
            Dim changes As New UpdateFileRequest(String.Format(Common.Language.Literals.EditedFileParameterBetweenAccents, filePath), content, sha, Me.Branch, True)
            changeTask = client.Repository.Content.UpdateFile(Me.RepositoryOwner, Me.RepositoryName, filePath, changes)
        Else
            Dim changes As New CreateFileRequest(String.Format(Common.Language.Literals.CreatedFileParameterBetweenAccents, filePath), content, Me.Branch, True)
            changeTask = client.Repository.Content.CreateFile(Me.RepositoryOwner, Me.RepositoryName, filePath, changes)
        End If
        Return changeTask.Result.Content.Sha
    End Function

    Public Sub UpdateReadOnlyState() Implements IWritableUnit.UpdateReadOnlyState
        ' True whenever no SHA can be obtained for the file, including when it does not exist yet.
        Me.IsReadOnly = TryGetLocationSha().IsNullOrEmpty
    End Sub

    Public Function ReadAllBytes() As Byte() Implements IReadBytes.ReadAllBytes
        Dim byteArray() As Byte = Nothing
        ' ReadBytes runs inside the session-information action under a download label, and the
        ' closure stores its result for the return below.
        SessionInformation.Add($"Download from GIT: {Localizator}", Sub() byteArray = ReadBytes())
        Return byteArray
    End Function

    Friend Function ReadBytes() As Byte()
        Dim client = CreateClient()
        Dim sha = GetLocationSha(client)
        ' An empty SHA returns Nothing before anything is recorded or fetched.
        If sha.IsNullOrEmpty Then Return Nothing
        ' Records the location in the shared FilesReaded list before the blob is fetched.
        FilesReaded.Add(Me.Localizator)
        Dim blob = client.Git.Blob.Get(Me.RepositoryOwner, Me.RepositoryName, sha).Result
        ' The blob content arrives as base64 split over several lines, so the lines are joined
        ' before decoding.
        Return String.Join(String.Empty, blob.Content.Lineas).DecodeBytesBase64
    End Function

    Public Overrides Sub Delete() Implements ILocation.Delete
        Dim client = CreateClient()
        Dim sha = GetLocationSha(client)
        ' Deleting through the contents API requires the current blob SHA. GetLocationSha throws
        ' if the file is not listed in its parent, so a missing file fails here rather than at the
        ' API.
        Dim deleteRequest As New DeleteFileRequest(String.Format(Common.Language.Literals.DeletedFileParameterBetweenAccents, FileName), sha, Me.Branch)
        Try
            client.Repository.Content.DeleteFile(Me.RepositoryOwner, Me.RepositoryName, Me.Path, deleteRequest).Wait
        Catch ex As AggregateException
            Throw ex.RelevantException
        End Try
    End Sub

End Class
