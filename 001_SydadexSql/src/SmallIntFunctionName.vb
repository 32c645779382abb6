' Conversion to smallint, rendered by DataTypeFunctionName as a one-argument CAST.
Imports System.ComponentModel

<Description("smallint")>
Friend Class SmallIntFunctionName
    Inherits DataTypeFunctionName
    Public Sub New(name As String)
        MyBase.New(name)
    End Sub
End Class
