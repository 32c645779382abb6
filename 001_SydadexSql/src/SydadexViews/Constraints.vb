' Constraint view fields numbered from 0; ColumnCount and ColumnName come last, at 8 and 9.
Namespace SydadexViews

    Public Enum Constraints
        DatabaseName
        SchemaName
        ConstraintName
        TableSchemaName
        TableName
        ConstraintType
        IsDeferrable
        InitiallyDeferred
        ColumnCount
        ColumnName
    End Enum

End Namespace
