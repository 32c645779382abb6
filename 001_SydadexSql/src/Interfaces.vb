Public Interface ITable
End Interface

Public Enum AccessType
    None
    Read
End Enum

Public Interface IAuthorization
    Property UserName As String
    Property Access As AccessType
End Interface

Public Interface IExpression
    ''' <summary>
    ''' The expression's text in the RenreVo dialect.
    ''' </summary>
    Function RenreVo() As String
End Interface

Public Interface ISqlVariable
    Property DataType As String
    Property Expression As IExpression
    Property Name As String
End Interface

Friend Class InformationItem
End Class

''' <summary>
''' An empty context of the engine that runs a script.
''' </summary>
Public Class EngineContext
End Class
