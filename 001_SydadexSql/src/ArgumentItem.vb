''' <summary>
''' Models one argument of a function call: a star, a bare expression, or a named pair. Code renders
''' them in that order of precedence: name=expression first, then the expression, then "*", then an
''' empty string. GetDatePart, Sign and AdditionFunctionValue serve callers that treat the argument
''' as a date part, a signed term or a possible addition. Create builds an item by parsing a
''' throwaway select.
''' </summary>
Friend Class ArgumentItem
    Inherits ScriptNode

    ''' <summary>
    ''' Set only by the Boolean constructor. It produces "*" only when neither a name nor an
    ''' expression is present.
    ''' </summary>
    Friend Star As Boolean
    Friend Expression As Expression

    Private _Name As VariableName
    Public ReadOnly Property Name As VariableName
        Get
            Return _Name
        End Get
    End Property
    Public Sub New(All As Boolean)
        star = All
    End Sub
    Public Sub New(expr As Expression)
        _Name = Name
        Me.Expression = expr
    End Sub

    Public Sub New(name As VariableName, expr As Expression)
        _Name = name
        Me.Expression = expr
    End Sub
    Friend Overrides Function Code(config As Config) As SqlString
        If Name IsNot Nothing Then
            Return String.Format("{0}={1}", Name.Code(config), Expression.Code(config))

        ElseIf Expression IsNot Nothing Then
            Return Expression.Code(config)
        ElseIf star Then
            Return "*"
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' A part that evaluates to a string is used as is. Anything else falls back to CodeRenreVo().
    ''' </summary>
    Public ReadOnly Property GetDatePart() As String
        Get
            Dim d = Expression.Evaluate
            If TypeOf d Is String Then
                Return d
            Else
                Return CodeRenreVo()
            End If
        End Get
    End Property
    Private _Sign As Integer = 1
    Public Property Sign() As Integer
        Get
            Return _Sign
        End Get
        Set(ByVal value As Integer)
            _Sign = value
        End Set
    End Property

    Friend ReadOnly Property AdditionFunctionValue As FunctionValue
        Get
            Dim e As Expression = Expression
            ' A column reference is replaced by the column's defining expression, but only when
            ' its IsCalculated equals ColumnSource's. If either side is Nothing, the comparison
            ' yields Nothing, which If treats as False, so the column is kept.
            If e.IsColumnName Then
                Dim col = Expression.ColumnIdentifier.Column
                If col?.IsCalculated = ColumnSource?.IsCalculated Then
                    e = col?.Expression
                End If
            End If
            ' Only a FunctionValue whose FunctionName is an AdditionFunctionName is returned. Any
            ' other content, or a Nothing expression, gives Nothing.
            Dim fv = e?.ExpressionUnaryContent.TryCast(Of FunctionValue)
            If TypeOf fv?.FunctionName Is AdditionFunctionName Then
                Return fv
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Shared Function Create(arg As String) As ArgumentItem
        ' Wraps the text in a dummy call and returns the first ArgumentItem found under the parsed
        ' tree. For example, Create("1") parses "select func(1);" and yields the literal 1.
        Return ParseSingleSelect($"select func({arg});").DescendientesTipo(Of ArgumentItem)().First
    End Function

End Class
