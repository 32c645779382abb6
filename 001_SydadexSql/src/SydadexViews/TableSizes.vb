' Table size fields; object_id takes 0, so DatabaseName is 1 here, unlike Tables, where it is 0.
Namespace SydadexViews

    Public Enum TableSizes
        object_id
        DatabaseName
        SchemaName
        TableName
        RowCount
        DiskSpaceKB
        DataSpaceKB
        IndexSpaceKB
        UnusedSpaceKB
    End Enum

End Namespace
