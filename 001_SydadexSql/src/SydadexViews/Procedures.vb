' Procedure view fields from DataBaseName = 0 to LastExecutedDate = 11, numbered by declaration
' order.
Namespace SydadexViews

    Public Enum Procedures
        DataBaseName
        SchemaName
        ProcedureName
        ProcedureType
        LastAltered
        Hash
        LoadType
        SchemaTableName
        TableName
        SydadexVersion
        UserName
        LastExecutedDate
    End Enum

End Namespace
