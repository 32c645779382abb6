' Routine view fields numbered from 0; RoutineDefinition is 4 and LastAltered is 5.
Namespace SydadexViews

    Public Enum Routines
        DatabaseName
        SchemaName
        RoutineName
        RoutineType
        RoutineDefinition
        LastAltered
    End Enum

End Namespace
