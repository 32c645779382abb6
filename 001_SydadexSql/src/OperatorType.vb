''' <summary>
''' Comparison operators with None = 0 as the default; many come as a positive form followed by its
''' negation, such as In = 5 and NotIn = 6, or Contains = 11 and NotContains = 12.
''' </summary>
Public Enum OperatorType
    None = 0
    Equal = 1
    NotEqual = 2
    IsNotDistinct = 3
    IsDistinctFrom = 4
    [In] = 5
    NotIn = 6
    LessThan = 7
    GreaterThan = 8
    LessOrEqualThan = 9
    GraterOrEqualThan = 10
    Contains = 11
    NotContains = 12
    StartsWith = 13
    NotStartsWith = 14
    EndsWith = 15
    NotEndsWith = 16
    Between = 17
    IsNull = 18
    IsNotNull = 19
    [Like] = 20
    NotLike = 21
    InSubquery = 22
    NotInSubquery = 23
    IsInSubquery = 24
    IsNotInSubquery = 25
    [That] = 26
    NotThat = 27
End Enum
