' MemberOf is resolved like IsMemberOf while the SQL is generated. It emits the first argument
' naming a group of the current user, passed through EntrecomillaSimple, or NULL when none match.
Imports System.ComponentModel
Imports Sydadex.ActiveDirectory

<Description("MemberOf")>
Friend Class MemberOfFunctionName
    Inherits SydadexFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlCode(params As IEnumerable(Of String)) As String
        Dim groupNames = params.Select(Function(p) p.ToExpression.Evaluate(Of String)).ToList

        Dim userGroups = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory).ActiveDirectoryMyGroups.
            Select(Function(c) c.Name).ToList

        ' When several arguments match, argument order decides which group is returned.
        For Each s In groupNames
            If userGroups.Contains(s) Then
                Return s.EntrecomillaSimple
            End If
        Next
        Return "NULL"

    End Function


End Class
