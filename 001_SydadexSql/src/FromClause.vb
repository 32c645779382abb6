' Models a FROM clause in one of three forms chosen by the constructor: a FROM DATABASE name, a
' plain table list, or a first table followed by joins. Only the fields of the chosen form are
' set, and members branch on which one is non-null. The catalog is resolved lazily, from the named
' database or, for selects from the schema, from a catalog built from the clause's own tables and
' joins.
Imports Sydadex.Sql.ScriptNode

Friend Class FromClause
  Inherits ScriptNode

  Friend Property DatabaseName As DatabaseName
  Private ReadOnly FromTableList As QueryTableList
  Private ReadOnly JoinList As QueryJoinList

  Private _CatalogSchema As ICatalog
  Private _MyCatalog As ICatalog

  Sub New(catalogName As DatabaseName)
    Me.DatabaseName = catalogName
  End Sub

  Sub New(list As QueryTableList)
    Me.FromTableList = list
  End Sub

  Sub New(table As QueryTable, joins As QueryJoinList)
    Me.JoinList = joins
    ' The first table is stored on the join list, which then exposes it to Tables and FromTables.
    Me.JoinList.FromTable = table
  End Sub

    Public Function SentenciaCheckSnowflake(config As Config) As String
        Return Me.JoinList.SentenciaCheckSnowflake(config)
    End Function


    Private ReadOnly Property FromTables As IEnumerable(Of QueryTable)
    Get
      If FromTableList IsNot Nothing Then
        Return FromTableList.Items
      ElseIf JoinList IsNot Nothing Then
        Return JoinList.FromTables
      Else
        Return {}
      End If
    End Get
  End Property
  Public Function WithItems(config As Config) As IEnumerable(Of WithItem)
    ' Tables that are null, or whose WithItem is Nothing, are skipped.
    Return FromTables.Where(Function(f) f?.WithItem(config) IsNot Nothing).Select(Function(f) f.WithItem(config)).ToList
  End Function

  Public ReadOnly Property IsSelectFromSchema As Boolean
    Get
      Return JoinList IsNot Nothing AndAlso JoinList.IsSelectFromSchema
    End Get
  End Property


  Public ReadOnly Property IsFromDatabase As Boolean
    Get
      If DatabaseName IsNot Nothing Then
        Return True
      Else
        Return IsSelectFromSchema
      End If
    End Get
  End Property

  Public Function ClausulaFromSydadexSql(config As Config) As IClausulaFrom
    Dim catalogName = Me.DatabaseName
    ' SydadexSql output keeps the FROM DATABASE node itself. Other dialects get a ClausulaFrom built
    ' from the name.
    If config.IsSydadexSql And catalogName IsNot Nothing Then
      Return catalogName
    ElseIf catalogName IsNot Nothing Then
      Return New ClausulaFrom(catalogName.Name)
    ElseIf FromTableList IsNot Nothing Then
      Return FromTableList
    ElseIf JoinList IsNot Nothing Then
      Return JoinList
    Else
      Throw New NotImplementedException
    End If
  End Function

  Public Function PredicatesCode(config As Config) As IEnumerable(Of String)
    If JoinList Is Nothing Then
      Return {}
    Else
      ' Joins whose predicate code is Nothing are dropped, so three joins with one lacking a
      ' predicate give two strings.
      Return JoinList.Items.Select(Function(join) New With {join, .predicate = join.PredicateCode(config)}) _
      .Where(Function(a) Not a.predicate Is Nothing).Select(Function(a) a.predicate).ToList
    End If
  End Function

  Friend ReadOnly Property CatalogSchema As ICatalog
    Get
      If _CatalogSchema Is Nothing Then
        ' Built from this clause's tables and joins and initialized once, then cached, so later
        ' changes to the node tree are not reflected.
        _CatalogSchema = New Catalog With {.Tables = Tables.Select(Function(t) t.ToTable).ToList, .Joins = Joins.Select(Function(j) j.ToJoin).ToList}
        _CatalogSchema.InitializeCatalog
      End If
      Return _CatalogSchema
    End Get
  End Property

  Public Overrides Property Catalog As ICatalog
    Get
      ' An assigned or cached catalog wins, then the catalog built from the schema joins, then the
      ' named database. A Nothing result is not cached.
      If _MyCatalog IsNot Nothing Then
        Return _MyCatalog
      ElseIf IsSelectFromSchema Then
        _MyCatalog = CatalogSchema
      ElseIf DatabaseName IsNot Nothing Then
        _MyCatalog = DatabaseName.GetCatalog
      End If
      Return _MyCatalog
    End Get
    Set(cat As ICatalog)
      _MyCatalog = cat
      If DatabaseName IsNot Nothing And cat IsNot Nothing Then
        ' Keeps the FROM DATABASE name in step with the assigned catalog, so generated code names
        ' that catalog.
        DatabaseName.Name = cat.Name
      End If
    End Set
  End Property


  Public ReadOnly Property Tables As IEnumerable(Of QueryTable)
    Get
      If JoinList Is Nothing Then
        Return FromTableList.Tablas
      Else
        ' The first table comes first. Union drops repeated tables by the type's equality, so a
        ' table joined twice appears once.
        Return {JoinList.FromTable}.Union(Joins.Select(Function(join) join.FromTable2)).ToList
      End If
    End Get
  End Property

  Public Function Joins() As IEnumerable(Of JoinClause)
    If JoinList Is Nothing Then
      Return {}
    Else
      Return JoinList.Items
    End If
  End Function


  Public ReadOnly Property CheckSnowflake As Checksnowflake
    Get
      Return JoinList?.CheckSnowflake
    End Get
  End Property


  Public Overrides Function ToString() As String
    Return Me.GetType().ToString
  End Function

End Class
