' CURRENT_YEAR renders as the year of the current date through YearFunctionName.GetSqlCode. It
' uses CurrentDateFunctionName's description where the dialect allows it and CURRENT_TIMESTAMP
' otherwise.
Imports System.ComponentModel

<Description("CURRENT_YEAR")>
Friend Class CurrentYearFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function GetCode(dialect As SqlDialect) As String

        Dim expr = GetType(CurrentDateFunctionName).GetDescription

        If Not dialect.AllowCurrentDate Then
            expr = "CURRENT_TIMESTAMP"
        End If

        Return YearFunctionName.GetSqlCode(expr, dialect)


    End Function

End Class
