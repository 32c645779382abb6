' IsMemberOf is decided while the SQL is generated. Each argument is evaluated to a group name,
' and the literal 1 is emitted if the current user's directory groups include any of them;
' otherwise the literal is 0.
Imports System.ComponentModel
Imports Sydadex.ActiveDirectory

<Description("IsMemberOf")>
Friend Class IsMemberOfFunctionName
    Inherits SydadexFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlCode(params As IEnumerable(Of String)) As String
        Dim groupNames = params.Select(Function(p) p.ToExpression.Evaluate(Of String)).ToList
        Dim userGroups = CurrentDomain.CreateConcreteType(Of ISydadexViewActiveDirectory).ActiveDirectoryMyGroups.
            Select(Function(c) c.Name).ToList

        ' List.Contains uses default string equality, so group names must match exactly, including
        ' case.
        For Each s In groupNames
            If userGroups.Contains(s) Then
                Return "1"
            End If
        Next
        Return "0"

    End Function

End Class
