' DAYSDIFF takes exactly two arguments, start then end, and renders the days between them. Any
' other count throws SydadexException.
Imports System.ComponentModel

<Description("DAYSDIFF")>
Friend Class DaysDiffFunctionName
    Inherits SydadexFunctionName

    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlCode(value As FunctionValue, config As Config) As SqlString
        Dim args = value.Arguments
        If args.Count <> 2 Then
            Throw New SydadexException($"La función {FunctionName} debe tener tiene 2 parámetros.")
        End If
        Dim p1 = args.ElementAt(0).Code(config).SQL
        Dim p2 = args.ElementAt(1).Code(config).SQL
        Return GetCode(p1, p2, config.Dialect)
    End Function

    ''' <summary>
    ''' Dialects that allow date addition subtract directly, so start a and end b give (b-a); other
    ''' dialects get datediff(d,a,b). The method is shared so DaysAgoFunctionName can reuse it.
    ''' </summary>
    Public Shared Function GetCode(startParam As String, endParam As String, dialect As SqlDialect) As SqlString
        If dialect.AllowDateAddition Then
            Return $"({endParam}-{startParam})"
        Else
            Return $"datediff(d,{startParam},{endParam})"
        End If
    End Function

End Class
