' Schema view fields; the five count members run from ViewsCount = 4 to ObjectsCount = 8.
Namespace SydadexViews

    Public Enum Schemas
        DatabaseName
        SchemaName
        SchemaOwner
        CharacterSet
        ViewsCount
        TablesCount
        FunctionsCount
        ProceduresCount
        ObjectsCount
    End Enum

End Namespace
