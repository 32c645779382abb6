' Join sub-kinds; Lookup = 0 is the default, and each Description holds an upper-case label.
Imports System.ComponentModel

Public Enum JoinSubType
    <Description("LOOKUP")> Lookup = 0
    <Description("MULTI")> Multi = 1
    <Description("FILTER")> Filter = 2
End Enum
