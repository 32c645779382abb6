' Join kinds, each with its SQL wording as Description; besides the classic joins it holds
' Unpivot, the anti and semi joins, and the two APPLY forms, with InnerJoin = 0 as the default.
Imports System.ComponentModel

Public Enum JoinType
    <Description("INNER JOIN")> InnerJoin = 0
    <Description("LEFT JOIN")> LeftJoin = 1
    <Description("RIGHT JOIN")> RightJoin = 2
    <Description("FULL JOIN")> FullJoin = 3
    <Description("CROSS JOIN")> CrossJoin = 4
    <Description("UNPIVOT")> Unpivot = 5
    <Description("ANTI JOIN")> AntiJoin = 6
    <Description("SEMI JOIN")> SemiJoin = 7
    <Description("CROSS APPLY")> CrossApply = 8
    <Description("OUTER APPLY")> OuterApply = 9
End Enum
