' Database view fields numbered from 0, with DatabaseName first and IsSystemDatabase last at 10.
Namespace SydadexViews

    Public Enum Databases
        DatabaseName
        CreationDate
        CompatibilityLevel
        CollationName
        UserAccess
        IsReadOnly
        IsAutoShrink
        State
        RecoveryModel
        Containment
        IsSystemDatabase
    End Enum

End Namespace
