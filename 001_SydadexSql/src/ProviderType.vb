''' <summary>
''' Data provider kinds numbered from 0, so SqlServer is the default.
''' </summary>
Friend Enum ProviderType
    SqlServer
    Oracle
    Odbc
    Sydadex
End Enum
