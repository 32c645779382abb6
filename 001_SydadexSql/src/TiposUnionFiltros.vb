''' <summary>
''' Filter joining choice, numbered from 0, so AND is the default.
''' </summary>
Public Enum TiposUnionFiltros
    [AND]
    [OR]
End Enum
