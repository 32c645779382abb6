' CURRENT_CATALOG takes no arguments. It becomes db_name() on SQL Server and its upper-cased name
' in other dialects.
Imports System.ComponentModel

<Description("CURRENT_CATALOG")>
Friend Class CurrentCatalogFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlServerCode() As String
        Return "db_name()"
    End Function


End Class
