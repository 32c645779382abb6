' DATEPART takes its first argument as a date part through GetDatePart and renders the rest as SQL
' joined by commas. For example, a year part over column d gives DATEPART(year,d).
Imports System.ComponentModel

<Description("DATEPART")>
Friend Class DatePartFunctionName
    Inherits SydadexFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlCode(ByVal value As FunctionValue,
                                       ByVal config As Config) As SqlString
        Dim part = value.Arguments.First.GetDatePart
        Dim params = value.Arguments.Skip(1).Select(Function(item) item.Code(config).SQL).ToList
        Return $"{FunctionName}({part},{params.JoinComma})"
    End Function

End Class
