''' <summary>
''' Kinds of object an identifier can name, with None = 0 as the default; IdentifierTypes below is a
''' separate Friend enum starting at Column = 0.
''' </summary>
Public Enum IdentifierType
    None = 0
    Database
    Table
    Index
    View
    Procedure
    [Function]
    Schema
    ParameterOption
    Cte
    Word
    LoggerStrategy
    LoadStrategy
    ExtendedProperty
End Enum

Friend Enum IdentifierTypes
    Column
    Table
    Schema
    Database
    Server
End Enum
