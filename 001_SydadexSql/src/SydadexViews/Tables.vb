' Table view fields numbered from 0; PrimaryKeyConstraintName is the last, at 4.
Namespace SydadexViews

    Public Enum Tables
        DatabaseName
        SchemaName
        TableName
        TableType
        PrimaryKeyConstraintName
    End Enum

End Namespace
