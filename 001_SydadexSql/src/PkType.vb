''' <summary>
''' Primary key modes; None = 0 is the default, and AutoIncrement = 1 is the only other member.
''' </summary>
Public Enum PkType
    None = 0
    AutoIncrement = 1
End Enum
