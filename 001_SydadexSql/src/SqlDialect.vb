' SQL dialects with a readable name as Description; numbering is implicit from 0, so SQLServer is
' the default and inserting a member shifts later values.
Imports System.ComponentModel

Public Enum SqlDialect
    <Description("SQL Server")> SQLServer
    <Description("ANSI (Postgres)")> Postgres
    <Description("Oracle")> Oracle
    <Description("MySql")> MySql
    <Description("Microsoft Access")> Access
    <Description("Microsoft Excel")> Excel
    <Description("ANSI-92")> Ansi92
    <Description("ANSI (Otro)")> Other
End Enum
