' CURRENT_DATE renders as a date-only cast of CURRENT_TIMESTAMP on SQL Server and as its
' upper-cased name elsewhere. In memory it evaluates to today's date with no time part.
Imports System.ComponentModel

<Description("CURRENT_DATE")>
Friend Class CurrentDateFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlServerCode() As String
        Return GetSqlCode(SqlDialect.SQLServer)
    End Function

    ''' <summary>
    ''' Shared so DaysAgoFunctionName can get the current-date expression for any dialect without an
    ''' instance. Non-SQL Server dialects get the class's Description text.
    ''' </summary>
    Public Shared Function GetSqlCode(dialect As SqlDialect)
        If dialect = SqlDialect.SQLServer Then
            Return "CAST(CURRENT_TIMESTAMP AS DATE)"
        Else
            Return GetType(CurrentDateFunctionName).GetDescription
        End If
    End Function

    Friend Overrides Function Evaluate(ByVal values As IEnumerable(Of Expression), ByVal config As Config) As Object
        Return Date.Today
    End Function


End Class
