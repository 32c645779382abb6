Public Class Authorization : Implements IAuthorization

    Public Property UserName As String Implements IAuthorization.UserName
    Public Property Access As AccessType Implements IAuthorization.Access

    Public Sub New()
    End Sub

    Public Sub New(name As String)
        UserName = name
        ' Only this constructor sets Access to Read; the parameterless one leaves UserName as
        ' Nothing and Access at the enum's default value.
        Access = AccessType.Read
    End Sub


End Class


<SerializationPriority(SerializationPriorities.High)>
Public Class SqlVariable : Implements ISqlVariable

    Public Sub New()

    End Sub

    Public Sub New(name As String, expr As IExpression)
        Me.Expression = expr
        Me.Name = name
    End Sub


    ''' <summary>
    ''' Unlike the two-argument constructor, this one sets DataType; the expression may be omitted.
    ''' </summary>
    Public Sub New(name As String, datatype As String, Optional expr As IExpression = Nothing)
        Me.Expression = expr
        Me.Name = name
        Me.DataType = datatype
    End Sub

    Public Property DataType As String Implements ISqlVariable.DataType
    Public Property Expression As IExpression Implements ISqlVariable.Expression
    Public Property Name As String Implements ISqlVariable.Name


    ''' <summary>
    ''' Name comes first, then the data type after a space, then "=" and the text from
    ''' Expression.RenreVo(), each part only when present; for example, Name "x", DataType "int" and
    ''' an expression yielding "5" give "x int=5".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim res = Name
        If DataType IsNot Nothing Then
            res = res + " " + DataType
        End If

        If Expression IsNot Nothing Then
            res = res + "=" + Expression.RenreVo()
        End If

        Return res
    End Function

End Class
