' Uniqueness kinds; None has an empty Description, and the others hold the keyword text.
Imports System.ComponentModel

Public Enum UniqueType
    <Description("")> None = 0
    <Description("UNIQUE")> Unique = 1
    <Description("NONUNIQUE")> NonUnique = 2
    <Description("PRIMARY KEY")> PrimaryKey = 3
End Enum
