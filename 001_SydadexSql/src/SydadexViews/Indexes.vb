' Index view fields numbered in declaration order, from ObjectId = 0 through IndexSpaceKB = 13.
Namespace SydadexViews

    Public Enum Indexes
        ObjectId
        IndexId
        IndexName
        IsClustered
        IsUnique
        IsPrimaryKey
        IsDisabled
        SchemaName
        TableName
        ColumnsCount
        ColumnName
        ConstraintName
        RowCount
        IndexSpaceKB
    End Enum

End Namespace
