' Conversion to datetime2, rendered by DataTypeFunctionName as a one-argument CAST.
Imports System.ComponentModel

<Description("datetime2")>
Friend Class Datetime2FunctionName
    Inherits DataTypeFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

End Class
