' Procedure kinds; Normal = 0 has no Description, while Main is described as MAIN.
Imports System.ComponentModel

Public Enum ProcedureType
    Normal = 0
    <Description("MAIN")> Main = 1
End Enum
