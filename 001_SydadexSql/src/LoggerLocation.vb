''' <summary>
''' Four logging points, pairing initialization and finalization for procedures and for statements.
''' </summary>
Friend Enum LoggerLocation
    ProcedureInitialization
    ProcedureFinalization
    StatementInitialization
    StatementFinalization
End Enum
