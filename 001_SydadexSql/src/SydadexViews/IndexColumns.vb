' Index column fields; without an IndexId member, IndexName is 1 here but 2 in Indexes.
Namespace SydadexViews

    Public Enum IndexColumns
        ObjectId
        IndexName
        IsClustered
        IsUnique
        IsPrimaryKey
        IsDisabled
        SchemaName
        TableName
        ColumnName
    End Enum

End Namespace
