' Column view fields; unlike AnsiColumns, this enum inserts DefaultConstraintName at 6, so
' ColumnDefault is 7 here but 6 there.
Namespace SydadexViews

    Public Enum Columns
        DatabaseName
        SchemaName
        TableName
        ColumnName
        IsPk
        Position
        DefaultConstraintName
        ColumnDefault
        IsNullable
        DataType
        MaxLength
        NumericPrecision
        NumericScale
        DatetimePrecision
        CollationName
        IsIdentity
        IsComputed
    End Enum

End Namespace
