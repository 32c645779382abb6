Namespace GoldParser

    ''' <summary>
    ''' Values start at 1, so zero matches no action.
    ''' </summary>
    Friend Enum LalrAction
        Shift = 1
        Reduce = 2
        [Goto] = 3
        Accept = 4
        [Error] = 5    '/// Read error on the table (internal error)
    End Enum

End Namespace
