''' <summary>
''' Renders an UNPIVOT clause from a value column, a pivot column, a list of source columns and an
''' alias. The constructor points FromTable at a QueryTable built from that alias.
''' </summary>
Friend Class Unpivot
    Inherits JoinClause

    Private ReadOnly ValueColumn As ColumnName
    Private ReadOnly PivotColumn As ColumnName
    Private ReadOnly UnPivotColumns As ColumnNameList
    Private ReadOnly TableAliasName As TableAliasName

    Sub New(valueColumn As ColumnName, pivotColumn As ColumnName, lista As ColumnNameList, [alias] As TableAliasName)
        Me.ValueColumn = valueColumn
        Me.PivotColumn = pivotColumn
        Me.UnPivotColumns = lista
        Me.TableAliasName = [alias]
        Me.FromTable = New QueryTable(Me.TableAliasName)
    End Sub

    Friend Overrides Function JoinCode(remote As Boolean, config As Config) As SqlString
        ' Ignores remote and emits the same text as Code.
        Return Me.Code(config)
    End Function

    Friend Overrides Function Code(config As Config) As SqlString
        Return $"UNPIVOT ({Me.ValueColumn.PartesEncorchetadas(config)} FOR {Me.PivotColumn.PartesEncorchetadas(config)} IN ({Me.UnPivotColumns.Code(config)})) {Me.TableAliasName.Code(config)}".EnUnaLinea
    End Function

End Class
