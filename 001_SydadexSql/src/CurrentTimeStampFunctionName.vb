' CURRENT_TIMESTAMP renders as its upper-cased name in every dialect. When evaluated in memory it
' gives the local current date and time.
Imports System.ComponentModel

<Description("CURRENT_TIMESTAMP")>
Friend Class CurrentTimeStampFunctionName
    Inherits ArgumentlessFunctionName
    Implements IAnsiFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

    Friend Overrides Function Evaluate(ByVal values As IEnumerable(Of Expression), ByVal config As Config) As Object
        Return Date.Now
    End Function

End Class
