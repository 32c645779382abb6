Imports System.ComponentModel
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module ExtensionesDeString

    <Extension()>
    Public Function TrimSlashes(text As String) As String
        Return text?.Trim("/"c)
    End Function

    ''' <summary>
    ''' Equal without regard to case.
    ''' </summary>
    <Extension()>
    Public Function EsEquivalente(text As String, other As String) As Boolean
        Return String.Equals(text, other, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The text as a body of the MIME type (its Description), in the encoding given or UTF-8.
    ''' </summary>
    <Extension()>
    Public Function ToStringContent(content As String, mime As MimeType, encoding As Text.Encoding) As StringContent
        Dim mediaType = GetType(MimeType).GetField(mime.ToString).GetCustomAttribute(Of DescriptionAttribute).Description
        Return New StringContent(content, If(encoding, Text.Encoding.UTF8), mediaType)
    End Function

End Module
