' Conversion to time, rendered by DataTypeFunctionName as a one-argument CAST.
Imports System.ComponentModel

<Description("time")>
Friend Class TimeFunctionName
    Inherits DataTypeFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

End Class
