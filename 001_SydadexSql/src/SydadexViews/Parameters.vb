' Routine parameter fields from DatabaseName = 0; Position is 3, before ParameterMode and
' ParameterName.
Namespace SydadexViews

    Public Enum Parameters
        DatabaseName
        SchemaName
        RoutineName
        Position
        ParameterMode
        ParameterName
        DataType
        MaxLength
        NumericPrecision
        NumericScale
        DatetimePrecision
    End Enum

End Namespace
