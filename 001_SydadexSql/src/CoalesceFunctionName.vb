' COALESCE keeps the base class's default SQL form. When evaluated in memory, it returns the first
' argument whose value is not DBNull.
Imports System.ComponentModel

''' <summary>
''' Returns the first non-null expression among its arguments.
''' </summary>
<Description("COALESCE")>
Friend Class CoalesceFunctionName
    Inherits SydadexFunctionName
    Implements IAnsiFunctionName

    Public Sub New(name As String)
        MyBase.New(name)
    End Sub


    ''' <summary>
    ''' Arguments are evaluated left to right, and evaluation stops at the first hit, so later
    ''' arguments are never evaluated. A value of Nothing counts as non-null and is returned. No
    ''' arguments, or all DBNull, gives DBNull.Value.
    ''' </summary>
    Friend Overrides Function Evaluate(ByVal exprs As IEnumerable(Of Expression), ByVal config As Config) As Object
        For Each _expr In exprs
            Dim value = _expr.Evaluate(config)
            If value IsNot DBNull.Value Then
                Return value
            End If
        Next
        Return DBNull.Value
    End Function

End Class
