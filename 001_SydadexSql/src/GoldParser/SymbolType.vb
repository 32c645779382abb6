Namespace GoldParser

    Friend Enum SymbolType
        NonTerminal = 0  '/// Symbol is a non-terminal
        Terminal = 1  '/// Returned by the tokenizer DFAs
        Whitespace = 2  '/// Terminal to be automatically reduced
        [End] = 3  '/// End of File Symbol
        CommentStart = 4  '/// Comment Start Symbol
        CommentEnd = 5  '/// Comment End Symbol
        ''' <summary>
        ''' Error is 7 and no member has value 6, so values are not contiguous.
        ''' </summary>
        [Error] = 7  '/// Error Symbol
    End Enum

End Namespace
