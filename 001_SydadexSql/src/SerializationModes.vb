''' <summary>
''' Three small enums: serialization layout, a priority order from VeryHigh = 0 to NoDeserialize =
''' 4, and SettingType.
''' </summary>
Public Enum SerializationModes
    Normal
    InOneLine
End Enum

Public Enum SerializationPriorities
    VeryHigh
    High
    Normal
    Low
    NoDeserialize
End Enum

Friend Enum SettingType
    Always
    OnInsert
    OnUpdate
    OnMissing
End Enum
