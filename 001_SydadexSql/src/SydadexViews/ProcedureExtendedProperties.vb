' Procedure extended property fields, numbered 0 to 3 in declaration order.
Namespace SydadexViews

    Public Enum ProcedureExtendedProperties
        SchemaName
        ProcedureName
        ExtendedPropertyName
        ExtendedPropertyValue
    End Enum

End Namespace
