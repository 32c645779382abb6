Imports System.Net
Imports System.Net.Http
Imports System.Threading

''' <summary>
''' How one HTTP request is sent: method, body, Authorization header, credentials, when the
''' response counts as received and the token that cancels it (a timeout, when given one).
''' </summary>
Public Class HttpClientOptions
    Public Property Method As HttpMethod = HttpMethod.Get
    Public Property PostContent As HttpContent
    Public Property AuthorizationHeader As String
    Public Property Credentials As ICredentials
    Public Property CompletionOption As HttpCompletionOption = HttpCompletionOption.ResponseContentRead
    Public Property CancellationToken As CancellationToken = CancellationToken.None

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A timeout of 0 or less means none.
    ''' </summary>
    Public Sub New(msTimeout As Integer, credentials As ICredentials)
        Me.Credentials = credentials
        If msTimeout > 0 Then Me.CancellationToken = New CancellationTokenSource(msTimeout).Token
    End Sub

    Public Sub New(completionOption As HttpCompletionOption, credentials As ICredentials)
        Me.CompletionOption = completionOption
        Me.Credentials = credentials
    End Sub
End Class
