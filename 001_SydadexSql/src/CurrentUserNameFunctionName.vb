' CurrentUserName is resolved while the SQL is generated, not by the database. The directory
' service's current user name is passed through EntrecomillaSimple into the text, and any
' arguments are ignored.
Imports System.ComponentModel
Imports Sydadex.ActiveDirectory

<Description("CurrentUserName")>
Friend Class CurrentUserNameFunctionName
    Inherits SydadexFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlCode(params As IEnumerable(Of String)) As String
        Return CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory).CurrentUserName.EntrecomillaSimple
    End Function

End Class
