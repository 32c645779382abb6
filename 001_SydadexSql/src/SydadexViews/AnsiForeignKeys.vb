' Fields of the ANSI foreign keys view, numbered from 0; ForeignKeys repeats these fifteen members
' in the same order and adds IsDisabled as 15.
Namespace SydadexViews

    Public Enum AnsiForeignKeys
        SchemaName
        ForeignKeyName
        UpdateRule
        DeleteRule
        TableSchemaName
        TableName
        ColumnName
        IsNullable
        DataType
        OrdinalPosition
        ReferencedPrimaryKeyName
        ReferencedSchemaName
        ReferencedTableName
        ReferencedColumnName
        ReferencedOrdinalPosition
    End Enum

End Namespace
