' Per-column constraint fields numbered from 0, ending with Position at 6.
Namespace SydadexViews

    Public Enum ConstraintsColumns
        DatabaseName
        SchemaName
        ConstraintName
        TableSchemaName
        TableName
        ColumnName
        Position
    End Enum

End Namespace
