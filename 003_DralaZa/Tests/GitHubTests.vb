Imports System.IO
Imports GitHubApiStandIn

''' <summary>
''' One GitHub API stand-in for the whole test run, its address in GITHUB_API_URL.
''' </summary>
Public Class GitHubFixture
    Implements IDisposable

    Public ReadOnly Server As New GitHubApiServer(0, "octo/files/main", "octo/dirs/main")

    Public Sub New()
        Environment.SetEnvironmentVariable("GITHUB_API_URL", Server.BaseAddress.ToString)
    End Sub

    ''' <summary>
    ''' The message of the branch's last commit.
    ''' </summary>
    Public Function LastCommitMessage(repository As String) As String
        ' The commit is reached in two calls: the heads/main reference gives the branch's head
        ' SHA, and that SHA gives the commit whose message is returned. Result blocks until each
        ' call ends.
        Dim client = Config.Common.GitHubToken.OctokitClient
        Dim head = client.Git.Reference.Get("octo", repository, "heads/main").Result
        Return client.Git.Commit.Get("octo", repository, head.Object.Sha).Result.Message
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub
End Class

Public Class GitHubTests
    Implements IClassFixture(Of GitHubFixture)

    Private ReadOnly GitHub As GitHubFixture

    Public Sub New(fixture As GitHubFixture)
        GitHub = fixture
    End Sub

    <Fact>
    Public Sub FileIsWrittenReadAndDeleted()
        Dim file As New GitHubFileLocation("github://octo.files.main/docs/a.txt")
        file.WriteText("uno")
        ' The first write to a missing path commits with the created-file message. Later writes to
        ' the same path commit with the edited-file message, and both carry the path within the
        ' repository.
        Assert.Equal("Created file `docs/a.txt`", GitHub.LastCommitMessage("files"))
        file.WriteText("dos")
        Assert.Equal("Edited file `docs/a.txt`", GitHub.LastCommitMessage("files"))
        Assert.Equal("dos", Text.Encoding.UTF8.GetString(file.ReadAllBytes))
        ' FilesReaded is shared and keeps the localizators of files already read, so ReadAllBytes
        ' is expected to have added this address.
        Assert.Contains("github://octo.files.main/docs/a.txt", GitHubLocationBase.FilesReaded)

        file.WriteBytes({1, 2, 3, 250})
        Assert.Equal("Edited file `docs/a.txt`", GitHub.LastCommitMessage("files"))
        Assert.Equal(New Byte() {1, 2, 3, 250}, file.ReadAllBytes)
        Dim created As New GitHubFileLocation("github://octo.files.main/bin/b.dat")
        created.WriteBytes({7})
        Assert.Equal("Created file `bin/b.dat`", GitHub.LastCommitMessage("files"))
        Assert.Equal(New Byte() {7}, created.ReadAllBytes)

        ' IsReadOnly changes only after UpdateReadOnlyState is called. Here it is false while the
        ' file exists, and after Delete it needs another call before it turns true.
        file.UpdateReadOnlyState()
        Assert.False(file.IsReadOnly)
        Assert.True(file.Exists)
        file.Delete()
        ' The deletion commit carries the file name alone ("a.txt"), while the created and edited
        ' messages carry the full path ("docs/a.txt").
        Assert.Equal("Deleted file `a.txt`", GitHub.LastCommitMessage("files"))
        Assert.False(file.Exists)
        file.UpdateReadOnlyState()
        Assert.True(file.IsReadOnly)
        ' Deleting a file that no longer exists raises SydadexException instead of doing nothing.
        Assert.Throws(Of SydadexException)(Sub() file.Delete())
    End Sub

    <Fact>
    Public Sub AddressNeedsOwnerRepositoryAndBranch()
        ' A host with two dot-separated parts has no repository between owner and branch, so the
        ' constructor throws and names the address.
        Dim ex = Assert.Throws(Of SydadexException)(Function() New GitHubFileLocation("github://octo.main/a.txt"))
        Assert.Contains("github://octo.main/a.txt", ex.Message)
        ' With four parts, the first is the owner and the last is the branch. Everything between
        ' them is the repository, so octo.my.repo.main gives "my.repo".
        Assert.Equal("my.repo", New GitHubFileLocation("github://octo.my.repo.main/a.txt").RepositoryName)
    End Sub

    <Fact>
    Public Sub DirectoryListsCombinesAndDeletes()
        ' These paths cover a top-level file, nested folders, two extensions and a folder name
        ' with a space.
        For Each path In {"a.txt", "docs/b.txt", "docs/c.md", "docs/sub/d.txt", "my docs/e.md"}
            Call New GitHubFileLocation($"github://octo.dirs.main/{path}").WriteText(path)
        Next
        Dim root As New GitHubDirectoryLocation("github://octo.dirs.main/")
        Dim names = Function(files As IEnumerable(Of IFileLocation)) files.Select(Function(f) CType(f, GitHubFileLocation).Path).OrderBy(Function(p) p).ToList
        ' TopDirectoryOnly keeps only files directly under the root, so docs/b.txt and
        ' docs/sub/d.txt are left out.
        Assert.Equal({"a.txt"}, names(root.GetFiles("*.txt", SearchOption.TopDirectoryOnly)))
        ' Wildcard matching ignores case, so "*.TXT" finds every .txt file at any depth, but no
        ' .md file.
        Assert.Equal({"a.txt", "docs/b.txt", "docs/sub/d.txt"}, names(root.GetFiles("*.TXT", SearchOption.AllDirectories)))
        Assert.Equal({"docs", "my docs"}, root.GetDirectories.Select(Function(d) d.DirectoryName).OrderBy(Function(n) n))
        ' Folders appear with a trailing slash and files without one, so "docs/" and "docs/b.txt"
        ' are both listed.
        Assert.Equal({"a.txt", "docs/", "docs/b.txt", "docs/c.md", "docs/sub/", "docs/sub/d.txt", "my docs/", "my docs/e.md"}, root.GetAllPaths.OrderBy(Function(p) p))

        ' The leading slash is dropped, so the result lies inside the root folder and not at some
        ' absolute path.
        Dim b = root.Combine("/docs/b.txt")
        Assert.Equal("docs/b.txt", Text.Encoding.UTF8.GetString(b.ReadAllBytes))
        Dim docs = root.CombineDirectory("docs")
        Assert.Equal({"docs/b.txt", "docs/c.md"}, names(docs.GetFiles("*", SearchOption.TopDirectoryOnly)))
        Dim myDocs = root.CombineDirectory("my docs")
        Assert.True(myDocs.Exists)
        Assert.Equal({"my docs/e.md"}, names(myDocs.GetFiles("*", SearchOption.TopDirectoryOnly)))
        ' A file's parent is its folder's localizator ending in a slash. The root has no parent,
        ' so it gives Nothing.
        Assert.Equal("github://octo.dirs.main/docs/", b.ParentDirectory.Localizator)
        Assert.Equal("github://octo.dirs.main/", docs.ParentDirectory.Localizator)
        Assert.Null(root.ParentDirectory)

        Dim subFolder = docs.CombineDirectory("sub")
        ' Deleting a folder removes the files below it, but its sibling files in docs stay.
        subFolder.Delete()
        Assert.False(docs.Combine("sub/d.txt").Exists)
        Assert.True(docs.Combine("b.txt").Exists)
    End Sub

    <Fact>
    Public Sub UnknownRepositoryIsNamedInTheError()
        Dim root As New GitHubDirectoryLocation("github://octo.nothere.main/")
        Dim ex = Assert.Throws(Of SydadexException)(Function() root.GetFiles("*", SearchOption.TopDirectoryOnly))
        ' The error names the owner/repository pair that could not be reached.
        Assert.Contains("octo/nothere", ex.Message)
    End Sub

End Class
