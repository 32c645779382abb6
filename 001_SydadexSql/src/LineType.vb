''' <summary>
''' Kinds of line; Undefined = 0 is what an unset LineType holds.
''' </summary>
Public Enum LineType
    Undefined = 0
    [Object] = 1
    Assignment = 2
    PropertyName = 3
End Enum
