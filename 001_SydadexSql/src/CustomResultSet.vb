' Wraps any script node as a result set: its generated code, with trailing whitespace trimmed,
' becomes the base query, parenthesized for SQL output, and the default table alias is "a".
Imports Sydadex.Sql.ScriptNode

Friend Class CustomResultSet
  Inherits ResultSet
  Friend ReadOnly Custom As ScriptNode

  Public Sub New(custom As ScriptNode)
    Me.Custom = custom
  End Sub

  Public Overrides Function BaseQuery(config As Config) As SqlString
    Dim query = Custom.Code(config).ToString.TrimEndWhitespaces
    If config.IsSql Then query = Parenthesis(query)
    Return CType(query, SqlString)
  End Function

  Public Overrides ReadOnly Property DefaultTableAlias As String
    Get
      Return "a"
    End Get
  End Property
End Class
