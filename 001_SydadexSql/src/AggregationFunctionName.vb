''' <summary>
''' La palabra reservada "OVER" añade al comportamiento normal de funciones de agregación
''' </summary>
Friend Class AggregationFunctionName
    Inherits FunctionName

    ''' <summary>
    ''' Names of functions that get an OVER clause implicitly. The list is exposed read-only through
    ''' ImplicitOverFunctions and appended after the plain aggregates in _AllAggregateFuncions.
    ''' </summary>
    Shared _ImplicitOverFunctions As IEnumerable(Of String) = New String() {"PCT", "TOTAL", "NEXT_VALUE", "PREVIOUS_VALUE", "DENSE_RANK", "RANK", "ROWNUMBER", "END_DATE", "ROW_NUMBER", "LAG", "LEAD" _
                                                       }

    Public Shared ReadOnly Property ImplicitOverFunctions() As IEnumerable(Of String)
        Get
            Return _ImplicitOverFunctions
        End Get
    End Property

    ''' <summary>
    ''' Standard aggregate names, exposed through AggregateFuncions.
    ''' </summary>
    Shared _AggregateFuncions As IEnumerable(Of String) = New String() {"SUM", "AVG", "COUNT", "MIN", "MAX", "COUNT_BIG", "STDEV", "STDEVP", "VAR", "VARP", "LAST_VALUE", "FIRST_VALUE", _
                                                                        "STRING_AGG", "CHECKSUM_AGG"}
    Public Shared ReadOnly Property AggregateFuncions() As IEnumerable(Of String)
        Get
            Return _AggregateFuncions
        End Get
    End Property

    ''' <summary>
    ''' This line must stay after both arrays. Shared fields initialise in declaration order, so
    ''' moving it above them would hand Nothing to Concat. The result is a lazy sequence that is
    ''' enumerated afresh on every read.
    ''' </summary>
    Shared _AllAggregateFuncions As IEnumerable(Of String) = AggregateFuncions.Concat(ImplicitOverFunctions)

    Public Shared ReadOnly Property AllAggregateFuncions() As IEnumerable(Of String)
        Get
            Return _AllAggregateFuncions
        End Get
    End Property

    Sub New(ByVal name As String)
        MyBase.new(name)
    End Sub

    ''' <summary>
    ''' Este código no se utiliza habitualmente porque se usa en el cálculo de agregados
    ''' y por la lógica de Sydadex se calculan con un join por niveles.
    ''' En caso de utilizar sono SQL, la función de agregado lleva asociada la clausula OVER ()
    ''' </summary>
    Public NotOverridable Overrides Function FunctionCode(ByVal functionValue As FunctionValue, ByVal config As Config) As SqlString
        ' In RenreVo mode the call is written back in script form: the base function code, then
        ' the WITHIN GROUP and OVER clauses. A missing clause yields Nothing through ?. and is
        ' passed through SkipNulls before JoinSpace.
        If config.IsRenreVo Then
            Dim parts As New List(Of String)
            parts.Add(MyBase.FunctionCode(functionValue, config))
            parts.Add(functionValue.WithInGroup?.Code(config))
            parts.Add(functionValue.OverClause?.Code(config))
            Return parts.SkipNulls.JoinSpace
        Else
            ' Outside RenreVo, SQL generation goes through the overridable SqlFunctionCode, which
            ' the COUNT and COUNTDISTINCT subclasses replace.
            Return SqlFunctionCode(functionValue, config)
        End If
    End Function


    ''' <summary>
    ''' The suffix is chosen by precedence: an OVER clause on the call, then WITHIN GROUP, then an
    ''' empty OVER () for implicit-over functions, then a ForEach window or an enclosing
    ''' ToDateValue. The last two only apply when config.AtomicQuery exists to build the window.
    ''' Otherwise the bare function code is returned.
    ''' </summary>
    Public Overridable Function SqlFunctionCode(functionValue As FunctionValue, config As Config) As SqlString
        Dim funcName = MyBase.FunctionCode(functionValue, config)
        Dim withInGroup = functionValue.WithInGroup
        Dim argList = functionValue.FunctionArguments?.WindowArgument
        Dim forEach = argList?.ForEach
        Dim toDate = ToDateValue()
        Dim over = functionValue.OverClause
        Dim hasForEach = forEach IsNot Nothing
        ' A ForEach in the window argument stops its own OVER clause from being taken here, so the
        ' ForEach branch below builds the window instead.
        If over Is Nothing And Not hasForEach Then
            over = argList?.OverClause
        End If
        If over IsNot Nothing Then
            Return String.Format("{0} OVER ({1})", funcName, over.DefinitionCode(config))
        ElseIf withInGroup IsNot Nothing Then
            Return funcName & " " & withInGroup.Code(config)
        ElseIf functionValue.IsImplicitOverFunction Then
            Return funcName & " OVER ()"
        ElseIf hasForEach AndAlso config.AtomicQuery IsNot Nothing Then
            Return String.Format("{0} OVER ({1})", funcName, config.AtomicQuery.OverForEachClause(argList, config))
        ElseIf toDate IsNot Nothing AndAlso config.AtomicQuery IsNot Nothing Then
            ' The running-total case wraps the aggregate a second time: code f becomes "sum(f)
            ' OVER (w)", where w comes from OverToDate.
            Return String.Format("sum({0}) OVER ({1})", funcName, config.AtomicQuery.OverToDate(toDate, config))
        Else
            Return funcName
        End If
    End Function

    ''' <summary>
    ''' Walks the Padre chain starting with this node itself and returns the nearest ToDateValue. It
    ''' returns Nothing once the chain runs out.
    ''' </summary>
    Private Function ToDateValue() As ToDateValue
        Dim r As ScriptNode = Me
        While r IsNot Nothing
            If TypeOf r Is ToDateValue Then
                Return r
            End If
            r = r.Padre
        End While
        Return Nothing
    End Function

End Class
