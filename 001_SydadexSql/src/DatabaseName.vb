''' <summary>
''' Names the catalog of a FROM DATABASE clause, either by name or by a file literal whose text is
''' deserialized into the catalog at construction. GetCatalog resolves the catalog and caches it,
''' and Code emits the clause text.
''' </summary>
Friend Class DatabaseName
  Inherits SimpleName
  Implements IClausulaFrom

  Public Property FileLiteral As FileLiteralValue
  Private _MyCatalog As ICatalog
  Public Sub New(name As String)
    MyBase.New(name)
  End Sub

#Region "CatalogName"
  Public ReadOnly Property IsDefaultDatabase As Boolean
    Get
      Return Name.IsNullOrEmpty
    End Get
  End Property


#End Region

  Public Sub New(fileliteral As FileLiteralValue)
    MyBase.New(Nothing)
    Me.FileLiteral = fileliteral
    Me._MyCatalog = Me.FileLiteral.ReadAllText.SydadexDeserialize(Of ICatalog)
  End Sub

  ''' <summary>
  ''' A cached catalog wins. Otherwise an empty name takes the first catalog of the transpile
  ''' context, and a named one is looked up by name. A Nothing result is not cached, so a later call
  ''' retries the lookup.
  ''' </summary>
  Public Function GetCatalog() As ICatalog
    If _MyCatalog IsNot Nothing Then
      Return _MyCatalog
    Else
      If IsDefaultDatabase Then
        _MyCatalog = TranspileContext?.Catalogs?.FirstOrDefault
      ElseIf Name IsNot Nothing Then
        _MyCatalog = (TranspileContext?.Catalogs).EmptyIfNull.GetCatalogByName(Name)
      End If
      Return _MyCatalog
    End If
  End Function

  Friend Overrides Function Code(config As Config) As SqlString
    If FileLiteral IsNot Nothing Then
      Return "FROM DATABASE {0}".FormatWith(FileLiteral.ToString) & vbCrLf
    ElseIf Name.IsNullOrEmpty Then
      Return "FROM DATABASE" & vbCrLf
    Else
      Return "FROM DATABASE {0}".FormatWith(Name.Encorcheta) & vbCrLf
    End If
  End Function
End Class
