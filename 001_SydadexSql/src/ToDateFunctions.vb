''' <summary>
''' To-date period options; No = 0 is the default, followed by TD, YTD, QTD and MTD.
''' </summary>
Public Enum ToDateFunctions
    No
    TD
    YTD
    QTD
    MTD
End Enum
