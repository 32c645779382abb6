Namespace GoldParser

    ''' <summary>
    ''' Codes 4 through 8 are all error outcomes, so value &gt;= 4 means failure. Empty, 0, is the
    ''' default.
    ''' </summary>
    Public Enum ParseMessage
        Empty = 0  '/// No parse action taken (internally used)
        TokenRead = 1  '/// Token most recently read
        Reduction = 2  '/// Rule was reduced
        Accept = 3  '/// Input Is accepted; done parsing
        NotLoadedError = 4  '/// Compiled Table Is Not loaded
        LexicalError = 5  '/// Can not recognize token (May want to add to table)
        SyntaxError = 6  '/// Token Is recognized; it's not expected
        CommentError = 7  '/// End-of-file found inside a block comment
        InternalError = 8  '/// Something's wrong in the Table or this object
    End Enum

End Namespace
