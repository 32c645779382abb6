''' <summary>
''' Top modes numbered from 0, so None is the default.
''' </summary>
Public Enum TopType
    None
    Top
    Duplicate
End Enum
