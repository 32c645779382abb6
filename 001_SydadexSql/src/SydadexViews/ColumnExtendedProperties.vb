' Column-level extended property fields, numbered from 0 in declaration order.
Namespace SydadexViews

    Public Enum ColumnExtendedProperties
        SchemaName
        TableName
        ColumnName
        ExtendedPropertyName
        ExtendedPropertyValue
    End Enum

End Namespace
