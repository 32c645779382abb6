' Table extended property fields, numbered 0 to 3 in declaration order.
Namespace SydadexViews

    Public Enum TableExtendedProperties
        SchemaName
        TableName
        ExtendedPropertyName
        ExtendedPropertyValue
    End Enum

End Namespace
