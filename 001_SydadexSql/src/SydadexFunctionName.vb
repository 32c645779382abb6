''' <summary>
''' Base for functions with their own SQL rendering. In RenreVo mode, FunctionCode defers to the
''' base class. Otherwise a chain of SqlCode overloads runs: from the function value, to rendered
''' argument strings, to a dialect-aware overload, to the generic name(args) form. Subclasses
''' override whichever level they need, while Evaluate and FunctionSqlVariables supply defaults for
''' in-memory evaluation and variable collection.
''' </summary>
Friend MustInherit Class SydadexFunctionName
    Inherits FunctionName

    Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    ''' <summary>
    ''' Starts from FullName and applies SinCorchetes only when Language recognises that name as a
    ''' known function.
    ''' </summary>
    Public ReadOnly Property FunctionName() As String
        Get
            Dim f = FullName
            If Language.IsKnownFunctionName(f) Then
                f = f.SinCorchetes
            End If
            Return f
        End Get
    End Property
    Public Overrides Function FunctionCode(functionValue As FunctionValue, config As Config) As SqlString
        If config.IsRenreVo Then
            Return MyBase.FunctionCode(functionValue, config)
        Else
            Return SqlCode(functionValue, config)
        End If
    End Function

    Public Overridable Function SqlCode(ByVal functionValue As FunctionValue,
                     ByVal config As Config) As SqlString
        ' Every argument is rendered to SQL first, so the overloads below work only on strings.
        Dim params = functionValue.Arguments.Select(Function(item) item.Code(config).SQL).ToList
        Return SqlCode(params, config.Dialect)
    End Function

    Public Overridable Function SqlCode(ByVal params As IEnumerable(Of String), dialect As SqlDialect) As String
        Return SqlCode(params)
    End Function

    Public Overridable Function SqlCode(ByVal params As IEnumerable(Of String)) As String
        Return $"{FunctionName}({String.Join(",", params)})"
    End Function

    Friend Overridable Function Evaluate(ByVal arg As IEnumerable(Of Expression), ByVal config As Config) As Object
        ' Default result when a subclass defines no in-memory evaluation.
        Return Undefined.Value
    End Function

    Public Overridable Function FunctionSqlVariables(ByVal value As FunctionValue) As IEnumerable(Of String)
        Return value.Nodes.SelectMany(Function(n) n.SqlVariables)
    End Function

End Class
