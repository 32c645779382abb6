''' <summary>
''' COUNTDISTINCT becomes count(DISTINCT x) in SQL, built from the first argument only. Any OVER or
''' WITHIN GROUP clause is not emitted.
''' </summary>
<System.ComponentModel.Description("COUNTDISTINCT")>
Friend Class CountDistinctFunctionName
    Inherits AggregationFunctionName

    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlFunctionCode(functionValue As FunctionValue, config As Config) As SqlString
        Return String.Format("count(DISTINCT {0})", functionValue.Arguments.First.Code(config))
    End Function
End Class
