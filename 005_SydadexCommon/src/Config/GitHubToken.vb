Imports Octokit

''' <summary>
''' A GitHub access token; without one, requests are anonymous.
''' </summary>
Public Class GitHubToken
    Public Property Token As String

    ''' <summary>
    ''' A client with the token's credentials, against the address in GITHUB_API_URL when that is
    ''' set, else GitHub's public API.
    ''' </summary>
    Public ReadOnly Property OctokitClient As GitHubClient
        Get
            Dim header As New ProductHeaderValue("Sydadex")
            Dim address = Environment.GetEnvironmentVariable("GITHUB_API_URL")
            Dim client = If(String.IsNullOrEmpty(address), New GitHubClient(header), New GitHubClient(header, New Uri(address)))
            If Not String.IsNullOrEmpty(Token) Then client.Credentials = New Credentials(Token)
            Return client
        End Get
    End Property
End Class
