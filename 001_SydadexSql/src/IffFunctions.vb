''' <summary>
''' Conditional aggregate choices; members number from 0, so Iif is the default value.
''' </summary>
Public Enum IffFunctions
    Iif
    SumIf
    MaxIf
    MinIf
    AvgIf
    CountIf
End Enum
