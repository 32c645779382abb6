' CURRENT_USER takes no arguments and renders as its upper-cased name in every dialect.
Imports System.ComponentModel

<Description("CURRENT_USER")>
Friend Class CurrentUserFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

End Class
