''' <summary>
''' Ordered list of call arguments. Expressions yields each item's expression in order, skipping
''' items such as a bare star that carry none.
''' </summary>
Friend Class ArgumentList
    Inherits ScriptNodeList(Of ArgumentItem)
    Public Sub New()

    End Sub
    Friend Sub New(items As IEnumerable(Of ArgumentItem))
        Me.Items.AddRange(items)
    End Sub
    Public Sub New(item As ArgumentItem)
        MyBase.New(item)
    End Sub
    Public Function Expressions() As IEnumerable(Of Expression)
        Return Items.Where(Function(a) a.Expression IsNot Nothing).Select(Function(a) a.Expression)
    End Function
End Class
