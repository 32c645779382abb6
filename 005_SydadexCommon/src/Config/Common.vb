Namespace Config

    ''' <summary>
    ''' Settings shared by the libraries; callers set them.
    ''' </summary>
    Public NotInheritable Class Common
        ''' <summary>
        ''' The stored Amazon profile used when no other is given (off EC2).
        ''' </summary>
        Public Shared Property AmazonProfile As IAmazonProfile
        Public Shared Property GitHubToken As New GitHubToken
    End Class

End Namespace
