' ON DELETE actions; None has empty Description text, and the others hold the SQL clause words.
Imports System.ComponentModel

Public Enum OnDeleteOptions
    <Description("")> None = 0
    <Description("CASCADE")> Cascade = 1
    <Description("SET NULL")> SetNull = 2
    <Description("SET DEFAULT")> SetDefault = 3
    <Description("NO ACTION")> NoAction = 4
End Enum
