' Extended table info fields from DatabaseName = 0 to BulkDate = 13; the first three match Tables,
' but PrimaryKeyConstraintName is 3 here and 4 there.
Namespace SydadexViews

    Public Enum TablesInfo
        DatabaseName
        SchemaName
        TableName
        PrimaryKeyConstraintName
        RowCount
        DiskSpaceKB
        CreationDate
        ModifiedDate
        SchemaProcedureName
        ProcedureName
        LoadType
        LastExecutedDate
        ProcedureLastAltered
        BulkDate
    End Enum

End Namespace
