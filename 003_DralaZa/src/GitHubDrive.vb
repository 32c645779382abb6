' Carries the owner, repository and branch that locations copy through their GitHub setter.
Imports Sydadex.Common
Imports Sydadex.Sql
<SDL("GITHUB DRIVE")> _
Public Class GitHubDrive
    Public Property RepositoryName As String
    Public Property RepositoryOwner As String
    Public Property Branch As String
End Class
