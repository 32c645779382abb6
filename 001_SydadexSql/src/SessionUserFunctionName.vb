' SESSION_USER takes no arguments and renders as its upper-cased name in every dialect.
Imports System.ComponentModel

<Description("SESSION_USER")>
Friend Class SessionUserFunctionName
    Inherits ArgumentlessFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub
End Class
