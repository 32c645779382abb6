' Fields describing a log table: its schema and name, then ten members that each name one audit
' column, from AuditIdColumn = 2 to AuditSpidColumn = 11.
Namespace SydadexViews

    Public Enum LogTable
        SchemaName
        TableName
        AuditIdColumn
        AuditParentIdColumn
        AuditRootIdColumn
        AuditStartDateColumn
        AuditEndDateColumn
        AuditDescriptionColumn
        AuditRowsCountColumn
        AuditMessageErrorColumn
        AuditUserColumn
        AuditSpidColumn
    End Enum

End Namespace
