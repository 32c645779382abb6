' Foreign key view fields; the first fifteen match AnsiForeignKeys value for value, and IsDisabled
' = 15 is the only extra member.
Namespace SydadexViews

    Public Enum ForeignKeys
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
        IsDisabled
    End Enum

End Namespace
