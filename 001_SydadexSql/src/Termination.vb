' Termination options; None has no Description, and the others hold clause text.
Imports System.ComponentModel

Public Enum Termination
    None
    <Description("NO_WAIT")> NoWait
    <Description("ROLLBACK IMMEDIATE")> RollbackImmediate
End Enum
