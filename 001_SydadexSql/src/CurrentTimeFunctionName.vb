' CURRENT_TIME takes no arguments. SQL Server gets CAST(CURRENT_TIMESTAMP AS TIME), and other
' dialects get the upper-cased name.
Imports System.ComponentModel

<Description("CURRENT_TIME")>
Friend Class CurrentTimeFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Public Overrides Function SqlServerCode() As String
        Return "CAST(CURRENT_TIMESTAMP AS TIME)"
    End Function
End Class
