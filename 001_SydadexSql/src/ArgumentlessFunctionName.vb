''' <summary>
''' Base for functions called with no arguments. SqlCode first checks that the argument count is
''' zero, then emits a single keyword: SqlServerCode for the SQL Server dialect and UpperName for
''' any other. Subclasses override SqlServerCode, or GetCode for full control.
''' </summary>
Friend MustInherit Class ArgumentlessFunctionName
    Inherits SydadexFunctionName

    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlCode(params As IEnumerable(Of String), dialect As SqlDialect) As String
        VerifyArgumentCount(0)
        Return GetCode(dialect)
    End Function

    Public Overridable Function GetCode(dialect As SqlDialect) As String
        If dialect = SqlDialect.SQLServer Then
            Return SqlServerCode()
        Else
            Return UpperName
        End If
    End Function

    Public Overridable Function SqlServerCode() As String
        Return UpperName
    End Function

End Class
