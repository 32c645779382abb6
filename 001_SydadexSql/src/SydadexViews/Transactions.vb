' Transaction fields from SesionId = 0 to ParentQuery = 12; DatabaseName is 2 here, after
' HostName.
Namespace SydadexViews

    Public Enum Transactions
        SesionId
        HostName
        DatabaseName
        LoginName
        StartTime
        RunningSeconds
        SpaceUsed
        TransactionState
        TransactionType
        BlockState
        BlockingSessionId
        CurrentQuery
        ParentQuery
    End Enum

End Namespace
