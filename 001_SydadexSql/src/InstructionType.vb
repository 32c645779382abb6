' Lists the instruction kinds, each with an explicit number and, except Program, a
' System.ComponentModel Description holding its keyword text.
Imports System.ComponentModel

''' <summary>
''' Numbers run from 0 to 72 without gaps, in declaration order. Because they are explicit, moving a
''' member keeps its value. Reusing a taken number would make two members compare equal, so a new
''' member needs an unused value such as 73.
''' </summary>
Public Enum InstructionType
    ''' <summary>
    ''' Program is the only member with no Description, so reading its attribute finds none.
    ''' </summary>
    Program = 0
    <Description("IF")> [If] = 1
    <Description("WHILE")> [While] = 2
    <Description("BREAK")> [Break] = 3
    <Description("DECLARE TIME TABLE")> DeclareTimeTable = 4
    <Description("DECLARE LOGGER")> DeclareLogger = 5
    <Description("DECLARE VARIABLE")> DeclareVariable = 6
    <Description("DECLARE FILES")> DeclareFiles = 7
    <Description("DECLARE SMTP ACCOUNT")> DeclareSmtpAccount = 8
    <Description("DECLARE GENERIC OBJECT")> DeclareGenericObject = 9
    <Description("CREATE SCHEMA")> CreateSchema = 10
    <Description("CREATE TABLE")> CreateTable = 11
    <Description("CREATE PROCEDURE")> CreateProcedure = 12
    <Description("CREATE VIEW")> CreateView = 13
    <Description("CREATE EXTENDED PROPERTY")> CreateExtendedProperty = 14
    <Description("DROP DATABASE")> DropDatabase = 15
    <Description("DROP PROCEDURE")> DropProcedure = 16
    <Description("DROP EXTENDED PROPERTY")> DropExtendedProperty = 17
    <Description("DROP VIEW")> DropView = 18
    <Description("DROP INDEX")> DropIndex = 19
    <Description("DROP SCHEMA")> DropSchema = 20
    <Description("DROP TABLE")> DropTable = 21
    <Description("DROP FUNCTION")> DropFunction = 22
    ''' <summary>
    ''' CreateFunction and CreateIndex come after the DROP group, so numeric order does not follow
    ''' the CREATE/DROP grouping; sorting by value puts CreateFunction (23) after DropFunction (22).
    ''' </summary>
    <Description("CREATE FUNCTION")> CreateFunction = 23
    <Description("CREATE INDEX")> CreateIndex = 24
    <Description("CREATE DATABASE")> CreateDatabase = 25
    <Description("CREATE LINKED SERVER")> CreateLinkedServer = 26
    <Description("USE")> UseDatabase = 27
    <Description("KILL")> Kill = 28
    <Description("ALTER DATABASE")> AlterDatabase = 29
    <Description("RETURN")> [Return] = 30
    <Description("ALTER TABLE")> AlterTable = 31
    <Description("ALTER TABLE CONSTRAINT")> AlterTableConstraint = 32
    <Description("SET VARIABLE")> SetVariable = 33
    ''' <summary>
    ''' Description text need not match the member name: ExecuteDynamic reads EXECUTE and
    ''' ExecuteDynamicSql reads EXECUTE DYNAMIC.
    ''' </summary>
    <Description("EXECUTE")> ExecuteDynamic = 34
    <Description("EXECUTE DYNAMIC")> ExecuteDynamicSql = 35
    <Description("SELECT DYNAMIC")> SelectDynamic = 36
    <Description("CREATE")> Execute = 37
    <Description("EXECUTE FILES")> ExecuteFiles = 38
    <Description("SAVE FILES")> SaveFiles = 39
    <Description("PRINT")> Print = 40
    <Description("DELETE")> Delete = 41
    <Description("TRUNCATE")> Truncate = 42
    <Description("ETL")> Etl = 43
    <Description("INSERT")> Insert = 44
    <Description("BULK INSERT")> BulkInsert = 45
    <Description("UPDATE")> Update = 46
    <Description("MERGE")> Merge = 47
    <Description("UPDATE STATITICS")> UpdateStatistics = 48
    <Description("UNION")> Union = 49
    <Description("BLOCK")> Block = 50
    <Description("FREE SQL")> FreeSql = 51
    <Description("COMPARE")> Compare = 52
    <Description("COMBINE")> Combine = 53
    <Description("START TRANSACTION")> StartTransaction = 54
    <Description("COMMIT")> Commit = 55
    <Description("ROLLBACK")> Rollback = 56
    <Description("TRHOW")> [Throw] = 57
    <Description("CHECK")> Check = 58
    <Description("EXECUTE ACTION")> ExecuteAction = 59
    ''' <summary>
    ''' DeclareObject is described by the single character !, not by words.
    ''' </summary>
    <Description("!")> DeclareObject = 60
    <Description("LET")> [Let] = 61
    <Description("WAIT")> Wait = 62
    <Description("ASYNC")> Async = 63
    <Description("WORKFLOW")> Workflow = 64
    <Description("CSV")> Csv = 65
    <Description("RUN")> Run = 66
    <Description("CMD")> Cmd = 67
    <Description("BULK")> CreateBulk = 68
    <Description("EXECUTE BULK")> ExecuteBulk = 69
    <Description("CHART")> Chart = 70
    <Description("COLLECTION")> Collection = 71
    <Description("INFO")> INFO = 72
End Enum
