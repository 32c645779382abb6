''' <summary>
''' Modes with None = 0 as the default, then Add, Remove and RemoveUnnecessary.
''' </summary>
Friend Enum TratamientoDeGuidsType
    None
    Add
    Remove
    RemoveUnnecessary
End Enum
