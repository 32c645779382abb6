''' <summary>
''' Base for cast functions. Exactly one argument is required and is rendered as CAST(arg AS Name);
''' for example, with name int and argument x the result is CAST(x AS int).
''' </summary>
Friend MustInherit Class DataTypeFunctionName
    Inherits SydadexFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub
    Public Overrides Function SqlCode(params As IEnumerable(Of String)) As String
        VerifyArgumentCount(1)
        Return $"CAST({params.Single} AS {Name})"
    End Function
End Class
