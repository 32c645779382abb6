Namespace Language

    Public NotInheritable Class Literals
        Public Const TheValueIsNotAValidGithubAddressParameterBetweenParentheses As String = "The value is not a valid GitHub address ({0})."
        Public Const FileNotFoundParameter As String = "File not found: {0}"
        ''' <summary>
        ''' The tests expect these commit messages with {0} filled by the file's path in the
        ''' repository, such as docs/a.txt. The deleted-file message gets the name alone.
        ''' </summary>
        Public Const CreatedFileParameterBetweenAccents As String = "Created file `{0}`"
        Public Const EditedFileParameterBetweenAccents As String = "Edited file `{0}`"
        Public Const DeletedFileParameterBetweenAccents As String = "Deleted file `{0}`"
        Public Const CouldNotAccessToParameter As String = "Could not access to {0}."
    End Class

End Namespace
