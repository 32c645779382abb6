''' <summary>
''' Contract for extra properties that are listed by name and read or written by name.
''' </summary>
Public Interface WithAdditionalProperties
    Function AdditionalProperties() As IEnumerable(Of String)
    Function Getter(name As String) As Object
    Sub Setter(name As String, value As Object)
End Interface
