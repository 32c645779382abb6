' DaysAgo(x) takes exactly one argument and gives the days from x to the current date. It is built
' as DaysDiffFunctionName.GetCode(x, current date) for the dialect.
Imports System.ComponentModel

<Description("DaysAgo")>
Friend Class DaysAgoFunctionName
    Inherits SydadexFunctionName
    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlCode(ByVal params As IEnumerable(Of String), dialect As SqlDialect) As String
        VerifyArgumentCount(1)
        Dim current = CurrentDateFunctionName.GetSqlCode(dialect)
        Return DaysDiffFunctionName.GetCode(params.Single, current, dialect)
    End Function

End Class
