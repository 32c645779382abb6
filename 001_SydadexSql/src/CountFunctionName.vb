''' <summary>
''' When COUNT has no arguments, a parsed literal 1 is added to the call's own argument list before
''' the base renders it. Because of this, later renders of the same function value also see that
''' argument.
''' </summary>
<System.ComponentModel.Description("COUNT")>
Friend Class CountFunctionName
    Inherits AggregationFunctionName

    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlFunctionCode(ByVal functionValue As FunctionValue, ByVal config As Config) As SqlString
        If functionValue.Arguments.IsEmpty Then
            functionValue.FunctionArguments.Items.Items.Add(ArgumentItem.Create("1"))
        End If
        Return MyBase.SqlFunctionCode(functionValue, config)
    End Function

End Class
