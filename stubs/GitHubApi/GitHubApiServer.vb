' Stand-in for GitHub's REST API, which can't be reached here: a small in-memory server on
' http://127.0.0.1:{port}/api/v3/ that answers the contents and Git data calls the library makes
' through Octokit. Each repository keeps blobs, flat trees, commits and branch refs; both APIs
' work on that same state.

Imports System.Collections.Specialized
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.Encodings.Web
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Threading

''' <summary>
''' Answers GitHub REST contents and Git data calls from in-memory repositories. A listener thread
''' hands each request to the thread pool, and Route dispatches it under one lock, so both APIs read
''' and write the same blobs, flat trees, commits and branch refs. Unlike GitHub, it checks no
''' authentication and keeps only branch refs. Creating a ref, tag refs and any path it does not
''' route all answer 404.
''' </summary>
Public Class GitHubApiServer
    Implements IDisposable

    Private Class CommitData
        Public Tree As String
        Public Parents As New List(Of String)
        Public Message As String
        Public [Date] As DateTimeOffset
    End Class

    Private Class RepoState
        Public Owner As String
        Public Name As String
        Public DefaultBranch As String
        Public ApiUrl As String
        Public HtmlUrl As String
        ' sha -> bytes
        Public ReadOnly Blobs As New Dictionary(Of String, Byte())
        ' sha -> (full path -> blob sha)
        Public ReadOnly Trees As New Dictionary(Of String, SortedDictionary(Of String, String))
        Public ReadOnly Commits As New Dictionary(Of String, CommitData)
        ' branch -> commit sha
        Public ReadOnly Refs As New Dictionary(Of String, String)
    End Class

    ' Thrown while answering a request; becomes the status and {"message": ...}.
    Private Class ApiError
        Inherits Exception
        Public ReadOnly Status As Integer
        Public Sub New(status As Integer, message As String)
            MyBase.New(message)
            Me.Status = status
        End Sub
    End Class

    Private Shared ReadOnly JsonOptions As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping}

    Private ReadOnly _repos As New Dictionary(Of String, RepoState)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _gate As New Object
    Private ReadOnly _listener As New HttpListener

    ''' <summary>The port the server listens on.</summary>
    Public ReadOnly Property Port As Integer

    ''' <summary>http://127.0.0.1:{port}, the address to give to GitHubClient.</summary>
    Public ReadOnly Property BaseAddress As Uri
        Get
            Return New Uri($"http://127.0.0.1:{Port}")
        End Get
    End Property

    ''' <summary>
    ''' Starts listening at once. Each branch is "owner/repo/branch" and starts at an empty commit;
    ''' the first branch named for a repository is its default. A port of 0 picks a free one.
    ''' </summary>
    Public Sub New(port As Integer, ParamArray branches As String())
        If port <= 0 Then port = FreePort()
        Me.Port = port
        For Each b In branches
            Dim parts = b.Split("/"c, 3)
            If parts.Length <> 3 Then Throw New ArgumentException($"Expected owner/repo/branch: {b}")
            Dim repo As RepoState = Nothing
            If Not _repos.TryGetValue(parts(0) & "/" & parts(1), repo) Then
                repo = New RepoState With {
                    .Owner = parts(0), .Name = parts(1), .DefaultBranch = parts(2),
                    .ApiUrl = $"http://127.0.0.1:{port}/api/v3/repos/{parts(0)}/{parts(1)}",
                    .HtmlUrl = $"http://127.0.0.1:{port}/{parts(0)}/{parts(1)}"}
                _repos.Add(parts(0) & "/" & parts(1), repo)
            End If
            Dim emptyTree = StoreTree(repo, New SortedDictionary(Of String, String)(StringComparer.Ordinal))
            repo.Refs(parts(2)) = StoreCommit(repo, emptyTree, Array.Empty(Of String)(), "Initial commit")
        Next
        _listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        _listener.Start()
        Dim t As New Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            _listener.Close()
        Catch
        End Try
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p = DirectCast(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Private Sub Listen()
        Do
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch
                Return ' stopped
            End Try
            ThreadPool.QueueUserWorkItem(AddressOf Answer, context)
        Loop
    End Sub

    Private Sub Answer(state As Object)
        Dim context = DirectCast(state, HttpListenerContext)
        Dim status = 200
        Dim body As JsonNode
        Try
            Dim text As String
            Using reader As New IO.StreamReader(context.Request.InputStream, Encoding.UTF8)
                text = reader.ReadToEnd()
            End Using
            SyncLock _gate
                body = Route(context.Request.HttpMethod, context.Request.RawUrl, context.Request.QueryString, text, status)
            End SyncLock
        Catch ex As ApiError
            status = ex.Status
            body = New JsonObject From {{"message", ex.Message}}
        Catch ex As Exception
            status = 500
            body = New JsonObject From {{"message", ex.Message}}
        End Try
        Try
            Dim bytes = Encoding.UTF8.GetBytes(If(body Is Nothing, "null", body.ToJsonString(JsonOptions)))
            context.Response.StatusCode = status
            context.Response.ContentType = "application/json; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Catch
            ' The client went away or the server stopped.
        End Try
    End Sub

    Private Shared Function NotFound() As ApiError
        Return New ApiError(404, "Not Found")
    End Function

    Private Function Route(method As String, rawUrl As String, query As NameValueCollection, text As String, ByRef status As Integer) As JsonNode
        Dim q = rawUrl.IndexOf("?"c)
        Dim parts = If(q >= 0, rawUrl.Substring(0, q), rawUrl).Split("/"c).Select(Function(p) Uri.UnescapeDataString(p)).ToList()
        ' parts(0) is empty since the path starts with a slash.
        If parts.Count < 7 OrElse parts(1) <> "api" OrElse parts(2) <> "v3" OrElse parts(3) <> "repos" Then Throw NotFound()
        Dim repo As RepoState = Nothing
        If Not _repos.TryGetValue(parts(4) & "/" & parts(5), repo) Then Throw NotFound()
        Dim rest = parts.Skip(6).ToList()

        If rest(0) = "contents" Then
            Dim path = String.Join("/", rest.Skip(1)).Trim("/"c)
            Select Case method
                Case "GET" : Return GetContents(repo, path, BranchOf(repo, query("ref")))
                Case "PUT" : Return PutContents(repo, path, Parse(text), status)
                Case "DELETE" : Return DeleteContents(repo, path, Parse(text))
            End Select
        ElseIf rest(0) = "git" AndAlso rest.Count >= 2 Then
            Dim id = String.Join("/", rest.Skip(2))
            Select Case method & " " & rest(1) & If(id = "", "", " id")
                Case "POST blobs" : status = 201 : Return CreateBlob(repo, Parse(text))
                Case "GET blobs id" : Return GetBlob(repo, id)
                Case "GET refs id" : Return RefJson(repo, RefBranch(repo, id))
                Case "PATCH refs id" : Return UpdateRef(repo, RefBranch(repo, id), Parse(text))
                Case "GET commits id" : Return GetCommit(repo, id)
                Case "POST commits" : status = 201 : Return CreateCommit(repo, Parse(text))
                Case "POST trees" : status = 201 : Return CreateTree(repo, Parse(text))
            End Select
        End If
        Throw NotFound()
    End Function

    ' ---------- Contents API ----------

    Private Function GetContents(repo As RepoState, path As String, branch As String) As JsonNode
        Dim files = BranchFiles(repo, branch)
        If path <> "" AndAlso files.ContainsKey(path) Then Return FileEntry(repo, branch, path, files(path), True)
        Dim prefix = If(path = "", "", path & "/")
        Dim entries As New SortedDictionary(Of String, JsonNode)(StringComparer.Ordinal)
        For Each f In files
            If Not f.Key.StartsWith(prefix, StringComparison.Ordinal) Then Continue For
            Dim rel = f.Key.Substring(prefix.Length)
            Dim slash = rel.IndexOf("/"c)
            If slash < 0 Then
                entries(rel) = FileEntry(repo, branch, f.Key, f.Value, False)
            ElseIf Not entries.ContainsKey(rel.Substring(0, slash)) Then
                entries(rel.Substring(0, slash)) = DirEntry(repo, branch, prefix & rel.Substring(0, slash), files)
            End If
        Next
        If entries.Count = 0 AndAlso path <> "" Then Throw NotFound()
        Return New JsonArray(entries.Values.ToArray())
    End Function

    Private Function PutContents(repo As RepoState, path As String, body As JsonNode, ByRef status As Integer) As JsonNode
        If path = "" Then Throw New ApiError(422, "Invalid request." & vbLf & vbLf & "A path is required.")
        Dim content = Str(body, "content")
        If content Is Nothing Then Throw New ApiError(422, "Invalid request." & vbLf & vbLf & """content"" wasn't supplied.")
        Dim branch = BranchOf(repo, Str(body, "branch"))
        Dim files = New SortedDictionary(Of String, String)(BranchFiles(repo, branch), StringComparer.Ordinal)
        Dim current As String = Nothing
        files.TryGetValue(path, current)
        CheckSha(path, current, Str(body, "sha"))
        Dim blob = StoreBlob(repo, Convert.FromBase64String(content))
        files(path) = blob
        Dim commit = CommitOnBranch(repo, branch, files, Str(body, "message"))
        status = If(current Is Nothing, 201, 200)
        Return New JsonObject From {
            {"content", FileEntry(repo, branch, path, blob, False)},
            {"commit", CommitJson(repo, commit)}}
    End Function

    Private Function DeleteContents(repo As RepoState, path As String, body As JsonNode) As JsonNode
        Dim branch = BranchOf(repo, Str(body, "branch"))
        Dim files = New SortedDictionary(Of String, String)(BranchFiles(repo, branch), StringComparer.Ordinal)
        Dim current As String = Nothing
        If path = "" OrElse Not files.TryGetValue(path, current) Then Throw NotFound()
        CheckSha(path, current, Str(body, "sha"))
        files.Remove(path)
        Dim commit = CommitOnBranch(repo, branch, files, Str(body, "message"))
        Return New JsonObject From {{"content", Nothing}, {"commit", CommitJson(repo, commit)}}
    End Function

    ' An existing file needs its current blob sha; a new one takes none.
    Private Shared Sub CheckSha(path As String, current As String, sha As String)
        If current IsNot Nothing AndAlso sha Is Nothing Then
            Throw New ApiError(422, "Invalid request." & vbLf & vbLf & """sha"" wasn't supplied.")
        End If
        If sha IsNot Nothing AndAlso sha <> current Then Throw New ApiError(409, $"{path} does not match {sha}")
    End Sub

    Private Function CommitOnBranch(repo As RepoState, branch As String, files As SortedDictionary(Of String, String), message As String) As String
        Dim tree = StoreTree(repo, files)
        Dim commit = StoreCommit(repo, tree, {repo.Refs(branch)}, message)
        repo.Refs(branch) = commit
        Return commit
    End Function

    Private Function FileEntry(repo As RepoState, branch As String, path As String, sha As String, withContent As Boolean) As JsonObject
        Dim e = Entry(repo, branch, path, "file", sha, repo.Blobs(sha).Length)
        ' Unlike GitHub's download_url, this raw address is not served: Route answers 404 for any
        ' path outside /api/v3/repos.
        e("download_url") = $"http://127.0.0.1:{Port}/raw/{repo.Owner}/{repo.Name}/{branch}/{EscapePath(path)}"
        If withContent Then
            e("content") = WrappedBase64(repo.Blobs(sha))
            e("encoding") = "base64"
        End If
        Return e
    End Function

    Private Function DirEntry(repo As RepoState, branch As String, path As String, files As SortedDictionary(Of String, String)) As JsonObject
        ' The folder's sha is the id of a tree holding its files, paths relative to it.
        Dim inner As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each f In files
            If f.Key.StartsWith(path & "/", StringComparison.Ordinal) Then inner(f.Key.Substring(path.Length + 1)) = f.Value
        Next
        Dim e = Entry(repo, branch, path, "dir", StoreTree(repo, inner), 0)
        e("download_url") = Nothing
        Return e
    End Function

    Private Shared Function Entry(repo As RepoState, branch As String, path As String, type As String, sha As String, size As Integer) As JsonObject
        Return New JsonObject From {
            {"type", type},
            {"name", path.Substring(path.LastIndexOf("/"c) + 1)},
            {"path", path},
            {"sha", sha},
            {"size", size},
            {"url", $"{repo.ApiUrl}/contents/{EscapePath(path)}?ref={Uri.EscapeDataString(branch)}"},
            {"html_url", $"{repo.HtmlUrl}/{If(type = "dir", "tree", "blob")}/{branch}/{EscapePath(path)}"},
            {"git_url", $"{repo.ApiUrl}/git/{If(type = "dir", "trees", "blobs")}/{sha}"}}
    End Function

    ' ---------- Git data API ----------

    Private Function CreateBlob(repo As RepoState, body As JsonNode) As JsonNode
        Dim content = Str(body, "content")
        If content Is Nothing Then Throw New ApiError(422, "Invalid request." & vbLf & vbLf & """content"" wasn't supplied.")
        Dim bytes = If(String.Equals(Str(body, "encoding"), "base64", StringComparison.OrdinalIgnoreCase),
                       Convert.FromBase64String(content), Encoding.UTF8.GetBytes(content))
        Dim sha = StoreBlob(repo, bytes)
        Return New JsonObject From {{"sha", sha}, {"url", $"{repo.ApiUrl}/git/blobs/{sha}"}}
    End Function

    Private Function GetBlob(repo As RepoState, sha As String) As JsonNode
        If Not repo.Blobs.ContainsKey(sha) Then Throw NotFound()
        Return New JsonObject From {
            {"sha", sha},
            {"node_id", "B_" & sha},
            {"size", repo.Blobs(sha).Length},
            {"url", $"{repo.ApiUrl}/git/blobs/{sha}"},
            {"content", WrappedBase64(repo.Blobs(sha))},
            {"encoding", "base64"}}
    End Function

    Private Function UpdateRef(repo As RepoState, branch As String, body As JsonNode) As JsonNode
        Dim sha = Str(body, "sha")
        If sha Is Nothing OrElse Not repo.Commits.ContainsKey(sha) Then Throw New ApiError(422, "Object does not exist")
        ' Unlike GitHub, which refuses a non-fast-forward update unless force is true, any
        ' existing commit is accepted here and force is ignored.
        repo.Refs(branch) = sha
        Return RefJson(repo, branch)
    End Function

    Private Shared Function RefJson(repo As RepoState, branch As String) As JsonNode
        Dim sha = repo.Refs(branch)
        Return New JsonObject From {
            {"ref", "refs/heads/" & branch},
            {"node_id", "R_" & branch},
            {"url", $"{repo.ApiUrl}/git/refs/heads/{branch}"},
            {"object", New JsonObject From {
                {"type", "commit"},
                {"sha", sha},
                {"url", $"{repo.ApiUrl}/git/commits/{sha}"}}}}
    End Function

    Private Function GetCommit(repo As RepoState, sha As String) As JsonNode
        If Not repo.Commits.ContainsKey(sha) Then Throw NotFound()
        Return CommitJson(repo, sha)
    End Function

    Private Function CreateCommit(repo As RepoState, body As JsonNode) As JsonNode
        Dim tree = Str(body, "tree")
        If tree Is Nothing OrElse Not repo.Trees.ContainsKey(tree) Then Throw New ApiError(422, "Tree SHA does not exist")
        Dim parents As New List(Of String)
        If TypeOf body("parents") Is JsonArray Then
            For Each p In body("parents").AsArray()
                Dim sha = p?.GetValue(Of String)()
                If sha Is Nothing OrElse Not repo.Commits.ContainsKey(sha) Then Throw New ApiError(422, "Parent SHA does not exist or is not a commit object")
                parents.Add(sha)
            Next
        End If
        Return CommitJson(repo, StoreCommit(repo, tree, parents, Str(body, "message")))
    End Function

    ' base_tree may be a tree sha or, as the library sends it, a commit sha meaning its tree.
    Private Function CreateTree(repo As RepoState, body As JsonNode) As JsonNode
        Dim files As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        Dim baseTree = Str(body, "base_tree")
        If baseTree IsNot Nothing Then
            If repo.Commits.ContainsKey(baseTree) Then baseTree = repo.Commits(baseTree).Tree
            If Not repo.Trees.ContainsKey(baseTree) Then Throw New ApiError(422, "base_tree is not a valid tree")
            files = New SortedDictionary(Of String, String)(repo.Trees(baseTree), StringComparer.Ordinal)
        End If
        If TypeOf body("tree") Is JsonArray Then
            For Each item In body("tree").AsArray()
                Dim path = If(Str(item, "path"), "").Trim("/"c)
                Dim sha = Str(item, "sha")
                If path = "" Then Throw New ApiError(422, "A tree entry needs a path")
                ' Unlike GitHub, which also takes tree, commit and symlink entries and other
                ' modes, only blob entries are accepted. Every file is stored and reported with
                ' mode 100644, and a mode given in the request is ignored.
                If If(Str(item, "type"), "blob") <> "blob" Then Throw New ApiError(422, "Only blob entries are supported")
                If sha Is Nothing Then
                    files.Remove(path)
                ElseIf repo.Blobs.ContainsKey(sha) Then
                    files(path) = sha
                Else
                    Throw New ApiError(422, $"Blob {sha} does not exist")
                End If
            Next
        End If
        Dim treeSha = StoreTree(repo, files)
        Dim items As New JsonArray
        For Each f In files
            items.Add(New JsonObject From {
                {"path", f.Key}, {"mode", "100644"}, {"type", "blob"}, {"sha", f.Value},
                {"size", repo.Blobs(f.Value).Length}, {"url", $"{repo.ApiUrl}/git/blobs/{f.Value}"}})
        Next
        Return New JsonObject From {
            {"sha", treeSha}, {"url", $"{repo.ApiUrl}/git/trees/{treeSha}"}, {"tree", items}, {"truncated", False}}
    End Function

    Private Shared Function CommitJson(repo As RepoState, sha As String) As JsonNode
        Dim c = repo.Commits(sha)
        Dim parents As New JsonArray
        For Each p In c.Parents
            parents.Add(New JsonObject From {
                {"sha", p}, {"url", $"{repo.ApiUrl}/git/commits/{p}"}, {"html_url", $"{repo.HtmlUrl}/commit/{p}"}})
        Next
        Return New JsonObject From {
            {"sha", sha},
            {"node_id", "C_" & sha},
            {"url", $"{repo.ApiUrl}/git/commits/{sha}"},
            {"html_url", $"{repo.HtmlUrl}/commit/{sha}"},
            {"author", Person(c.Date)},
            {"committer", Person(c.Date)},
            {"message", c.Message},
            {"tree", New JsonObject From {{"sha", c.Tree}, {"url", $"{repo.ApiUrl}/git/trees/{c.Tree}"}}},
            {"parents", parents}}
    End Function

    Private Shared Function Person(d As DateTimeOffset) As JsonNode
        ' Every commit reports this fixed name and email with the time it was stored. Unlike
        ' GitHub, any author or committer in a create-commit body is ignored.
        Return New JsonObject From {
            {"name", "Stand-in"}, {"email", "stand-in@example.com"}, {"date", d.UtcDateTime.ToString("yyyy-MM-ddTHH:mm:ssZ")}}
    End Function

    ' ---------- State ----------

    Private Shared Function BranchOf(repo As RepoState, ref As String) As String
        If String.IsNullOrEmpty(ref) Then Return repo.DefaultBranch
        If ref.StartsWith("refs/") Then ref = ref.Substring(5)
        If ref.StartsWith("heads/") Then ref = ref.Substring(6)
        If Not repo.Refs.ContainsKey(ref) Then Throw New ApiError(404, "No commit found for the ref " & ref)
        Return ref
    End Function

    ' "heads/main" (or "refs/heads/main") -> "main"; unknown refs answer 404.
    Private Shared Function RefBranch(repo As RepoState, id As String) As String
        If id.StartsWith("refs/") Then id = id.Substring(5)
        If Not id.StartsWith("heads/") OrElse Not repo.Refs.ContainsKey(id.Substring(6)) Then Throw NotFound()
        Return id.Substring(6)
    End Function

    Private Shared Function BranchFiles(repo As RepoState, branch As String) As SortedDictionary(Of String, String)
        Return repo.Trees(repo.Commits(repo.Refs(branch)).Tree)
    End Function

    Private Shared Function StoreBlob(repo As RepoState, bytes As Byte()) As String
        Dim sha = GitHash("blob", bytes)
        repo.Blobs(sha) = bytes
        Return sha
    End Function

    Private Shared Function StoreTree(repo As RepoState, files As SortedDictionary(Of String, String)) As String
        Dim text As New StringBuilder
        For Each f In files
            text.Append($"100644 blob {f.Value}{vbTab}{f.Key}{vbLf}")
        Next
        Dim sha = GitHash("tree", Encoding.UTF8.GetBytes(text.ToString()))
        If Not repo.Trees.ContainsKey(sha) Then repo.Trees(sha) = New SortedDictionary(Of String, String)(files, StringComparer.Ordinal)
        Return sha
    End Function

    Private Shared Function StoreCommit(repo As RepoState, tree As String, parents As IEnumerable(Of String), message As String) As String
        ' The hashed text holds no author or committer lines, and StoreTree hashes a text listing
        ' instead of git's binary tree format. So tree and commit shas here differ from the ones
        ' git or GitHub would give for the same content, while blob shas match git's.
        Dim text As New StringBuilder($"tree {tree}{vbLf}")
        For Each p In parents
            text.Append($"parent {p}{vbLf}")
        Next
        text.Append(vbLf & message)
        Dim sha = GitHash("commit", Encoding.UTF8.GetBytes(text.ToString()))
        If Not repo.Commits.ContainsKey(sha) Then
            repo.Commits(sha) = New CommitData With {.Tree = tree, .Parents = parents.ToList(), .Message = message, .Date = DateTimeOffset.UtcNow}
        End If
        Return sha
    End Function

    ' SHA-1 of "{kind} {length}\0{content}", as git names its objects.
    Private Shared Function GitHash(kind As String, content As Byte()) As String
        Dim header = Encoding.ASCII.GetBytes($"{kind} {content.Length}" & vbNullChar)
        Return Convert.ToHexString(SHA1.HashData(header.Concat(content).ToArray())).ToLowerInvariant()
    End Function

    ' ---------- Helpers ----------

    ' Base64 broken into lines of 60 characters, each ending in a line feed, as GitHub sends it.
    Private Shared Function WrappedBase64(bytes As Byte()) As String
        Dim s = Convert.ToBase64String(bytes)
        Dim text As New StringBuilder
        For i = 0 To s.Length - 1 Step 60
            text.Append(s.Substring(i, Math.Min(60, s.Length - i))).Append(vbLf)
        Next
        Return text.ToString()
    End Function

    Private Shared Function EscapePath(path As String) As String
        Return String.Join("/", path.Split("/"c).Select(Function(p) Uri.EscapeDataString(p)))
    End Function

    Private Shared Function Parse(text As String) As JsonNode
        If String.IsNullOrWhiteSpace(text) Then Return New JsonObject
        Try
            Return JsonNode.Parse(text)
        Catch ex As JsonException
            Throw New ApiError(400, "Problems parsing JSON")
        End Try
    End Function

    Private Shared Function Str(node As JsonNode, key As String) As String
        Dim v = TryCast(node, JsonObject)?(key)
        If v Is Nothing OrElse v.GetValueKind() <> JsonValueKind.String Then Return Nothing
        Return v.GetValue(Of String)()
    End Function

End Class
