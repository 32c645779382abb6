''' <summary>
''' Bulk insert modes: plain, or preceded by a truncate or by a delete.
''' </summary>
Friend Enum TipoBulkInsert
    BulkInsert
    TruncateAndBulkInsert
    DeleteAndBulkInsert
End Enum
