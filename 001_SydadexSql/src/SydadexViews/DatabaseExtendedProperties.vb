' Database extended property fields: a name and a value after DatabaseName = 0.
Namespace SydadexViews

    Public Enum DatabaseExtendedProperties
        DatabaseName
        ExtendedPropertyName
        ExtendedPropertyValue
    End Enum

End Namespace
