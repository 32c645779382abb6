' Conversion to tinyint, rendered by DataTypeFunctionName as a one-argument CAST.
Imports System.ComponentModel

<Description("tinyint")>
Friend Class TinyIntFunctionName
    Inherits DataTypeFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub

End Class
