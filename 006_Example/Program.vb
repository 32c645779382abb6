Imports Amazon.Runtime.CredentialManagement
Imports DralaZa

''' <summary>
''' Writes and reads an S3 object and a GitHub file, then downloads the object with its progress,
''' against the local AWS server and the GitHub API stand-in that it starts first.
''' </summary>
Module Program

    Private Class ConsoleLog
        Implements SimpleLog
        Public Sub WriteLog(text As String) Implements SimpleLog.WriteLog
            Console.WriteLine($"  log: {text}")
        End Sub
    End Class

    Sub Main()
        Using aws As New LocalAws.LocalAwsServer, github As New GitHubApiStandIn.GitHubApiServer(0, "octo/example/main")
            Environment.SetEnvironmentVariable("GITHUB_API_URL", github.BaseAddress.ToString)

            ' In eu-central-1: for eu-west-1 the SDK asks for the legacy location EU, which the local server refuses.
            Dim amazon As New AmazonClient(CType(AmazonProfiles.CreateProfile("example", "example", "example", Global.Amazon.RegionEndpoint.EUCentral1), CredentialProfile))
            amazon.S3.PutBucket("sydadex-example")
            amazon.S3.PutObject("sydadex-example", "hello.txt", Text.Encoding.UTF8.GetBytes("Hello from S3"), S3Client.PublicReadACL)
            Dim fromS3 = New IO.StreamReader(amazon.S3.GetObject("sydadex-example", "hello.txt")).ReadToEnd
            Console.WriteLine($"S3 object: {fromS3}")

            Dim file As New GitHubFileLocation("github://octo.example.main/docs/hello.txt")
            file.WriteText("Hello from GitHub")
            Console.WriteLine($"GitHub file {file.Localizator}: {Text.Encoding.UTF8.GetString(file.ReadAllBytes)}")

            Dim progress As New DownloadProgress(Sub(bytes) Console.WriteLine($"  {bytes} bytes"), New ConsoleLog)
            Dim downloaded = New Uri($"{aws.Endpoint}/sydadex-example/hello.txt").DownloadBytes(progress)
            Console.WriteLine($"Downloaded: {Text.Encoding.UTF8.GetString(downloaded)}")
        End Using
    End Sub

End Module
