''' <summary>
''' Information categories, plus a contract for nodes that yield InformationItem sequences.
''' </summary>
Friend Enum InformationType
    Tables
    Routines
    Columns
    Statements
End Enum

Friend Interface InformationNode
    Function Information() As IEnumerable(Of InformationItem)
End Interface
