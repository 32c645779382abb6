' Fields of the AnsiColumns view, numbered from 0 in declaration order; inserting a member
' renumbers every later one.
Namespace SydadexViews

    Public Enum AnsiColumns
        DatabaseName
        SchemaName
        TableName
        ColumnName
        IsPk
        Position
        ColumnDefault
        IsNullable
        DataType
        MaxLength
        NumericPrecision
        NumericScale
        DatetimePrecision
        CollationName
    End Enum

End Namespace
