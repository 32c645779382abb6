''' <summary>
''' Combines several query tables with UNION or UNION ALL. In RenreVo mode it emits the keyword
''' followed by the list's code. Otherwise each table first tries to learn its column names. The
''' names from all tables are merged case-insensitively into one list, and each table selects that
''' shared list along with its 1-based position. The resulting segments are joined by the keyword
''' and wrapped in parentheses. The default alias is always "a".
''' </summary>
Friend Class UnionResultset
    Inherits ResultSet

    Private ReadOnly QueryTableList As QueryTableList
    Private ReadOnly IsUnionAll As Boolean

    Sub New(fromList As QueryTableList, isUnionAll As Boolean)
        Me.QueryTableList = fromList
        Me.IsUnionAll = isUnionAll
    End Sub

    Public Overrides ReadOnly Property DefaultTableAlias As String
        Get
            Return "a"
        End Get
    End Property

    Public Overrides Function BaseQuery(config As Config) As SqlString
        Dim type = If(Me.IsUnionAll, "UNION ALL", "UNION")
        If config.IsRenreVo Then
            Return $"{type} ({ Me.QueryTableList.Code(config)})"
        Else
            Me.QueryTableList.Items.ForEach(Sub(i) i.TryGetColumnNames(config))
            Dim result = New System.Text.StringBuilder
            result.AppendLine("(")
            ' Tables whose column names remain Nothing contribute none, so the shared list covers
            ' only the tables that resolved their columns.
            Dim columnNames = Me.QueryTableList.Items.SelectMany(Function(t) t.ColumnNames.EmptyIfNull).DistinctInsensitive.ToList
            Dim n As Integer = 1
            Dim segmentos As New List(Of String)
            For Each tabla In Me.QueryTableList.Items
                segmentos.Add(tabla.SelectColumns(columnNames, n, config))
                n += 1
            Next
            result.AppendLine(segmentos.Join(type + " ").TrimAllWhitespace.TabuladoTalCual)
            result.Append(")")
            Return result.ToString
        End If
    End Function

End Class
