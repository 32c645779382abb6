''' <summary>
''' Renders a table reference, optionally as a call with arguments, followed by an optional alias;
''' all constructors chain into the three-argument one, and Code builds on TableName, writing "AS"
''' before the alias only when the parent node is a MergeStm.
''' </summary>
Friend Class TableIdentifierAsAlias
    Inherits ScriptNode

    Friend ReadOnly TableIdentifier As TableName
    Private ReadOnly ExpressionList As ExpressionList

    Public Sub New(tableName As TableName)
        ' Leaving the argument list Nothing makes TableName render a plain reference rather than a
        ' call.
        Me.New(tableName, [Alias]:=Nothing)
    End Sub

    Public Sub New(tableName As TableName, [Alias] As TableAliasName)
        Me.New(tableName, Nothing, [Alias])
    End Sub

    Public Sub New(tableName As TableName, parameters As ExpressionList, [Alias] As TableAliasName)
        Me.TableIdentifier = tableName
        Me.ExpressionList = parameters
        Me.AliasName = [Alias]
    End Sub

    Public Property AliasName As TableAliasName

    Friend Overrides Function Code(config As Config) As SqlString
        Dim tableName = Me.TableName(config)
        Dim aliasCode = AliasName?.Code(config)
        If AliasName Is Nothing Then
            Return tableName
        ElseIf TypeOf Me.Padre Is MergeStm Then
            Return $"{tableName} AS {aliasCode}"
        Else
            Return $"{tableName} {aliasCode}"
        End If
    End Function

    Public Function TableName(config As Config) As String
        ' Nothing means a plain table reference, an empty list means a call with no arguments
        ' ("f()"), and anything else renders the arguments in the current dialect.
        If Me.ExpressionList Is Nothing Then
            Return CStr(Me.TableIdentifier.Code(config))
        ElseIf Me.ExpressionList.Count = 0 Then
            ' Call forms use FullName, not Code(config), so the function name is not rendered
            ' through config.
            Return Me.TableIdentifier.FullName + "()"
        Else
            Return Me.TableIdentifier.FullName + "(" + Me.ExpressionList.SQL(config.ActualDialect) + ")"
        End If
    End Function

End Class
