' DATEDIFF requires exactly three arguments. The first is a date part read through GetDatePart,
' and the other two are rendered as SQL, so a day part over a and b gives DATEDIFF(day,a,b). In
' memory it returns the first argument's value, or 0 when that argument is missing or DBNull.
Imports System.ComponentModel

<Description("DATEDIFF")>
Friend Class DateDiffFunctionName
    Inherits SydadexFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlCode(ByVal value As FunctionValue,
                                       ByVal config As Config) As SqlString
        Dim args = value.Arguments
        If args.Count <> 3 Then
            Throw New SydadexException("La función DATEDIFF debe tener 3 parámetros.")
        End If
        Dim part = args.First.GetDatePart
        Dim p2 = args.ElementAt(1).Code(config).SQL
        Dim p3 = args.ElementAt(2).Code(config).SQL
        Return String.Format("{0}({1},{2},{3})", FunctionName, part, p2, p3)
    End Function

    Friend Overrides Function Evaluate(ByVal args As IEnumerable(Of Expression), ByVal config As Config) As Object
        Dim first = args.FirstOrDefault?.Evaluate(config)
        If first Is Nothing Or first Is DBNull.Value Then
            Return 0
        Else
            Return first
        End If
    End Function

    Public Overrides Function FunctionSqlVariables(ByVal value As FunctionValue) As IEnumerable(Of String)
        ' Skips the first node, the date part, so it contributes no SQL variables.
        Return value.FunctionArguments.Nodes.Skip(1).SelectMany(Function(n) n.SqlVariables)
    End Function

End Class
