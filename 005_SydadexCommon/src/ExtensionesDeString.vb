Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Public Module ExtensionesDeString

    <Extension()>
    Public Function IsNullOrEmpty(text As String) As Boolean
        Return String.IsNullOrEmpty(text)
    End Function

    <Extension()>
    Public Function IsNotNullOrEmpty(text As String) As Boolean
        Return Not String.IsNullOrEmpty(text)
    End Function

    <Extension()>
    Public Function NullIfEmpty(text As String) As String
        Return If(String.IsNullOrEmpty(text), Nothing, text)
    End Function

    <Extension()>
    Public Function TrimStartingSlash(text As String) As String
        Return text?.TrimStart("/"c)
    End Function

    <Extension()>
    Public Function TrimFinalSlash(text As String) As String
        Return text?.TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' The last name of a path, a folder's too: "a/b/c.txt" gives "c.txt", "a/b/" gives "b".
    ''' </summary>
    <Extension()>
    Public Function PathName(path As String) As String
        Return path.TrimEnd("/"c).Split("/"c).Last
    End Function

    ''' <summary>
    ''' The folder of a path: "a/b/c.txt" gives "a/b", "a/b/" gives "a", "c.txt" gives "".
    ''' </summary>
    <Extension()>
    Public Function PathDirectory(path As String) As String
        Dim trimmed = path.TrimEnd("/"c)
        Dim last = trimmed.LastIndexOf("/"c)
        Return If(last < 0, String.Empty, trimmed.Substring(0, last))
    End Function

    <Extension()>
    Public Function UrlDecode(text As String) As String
        Return Uri.UnescapeDataString(text)
    End Function

    ''' <summary>
    ''' Whether the name fits a pattern where * stands for any characters and ? for one, without
    ''' regard to case.
    ''' </summary>
    <Extension()>
    Public Function MatchWildCards(name As String, pattern As String) As Boolean
        Dim expression = "^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$"
        Return Regex.IsMatch(name, expression, RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Whether the text is made only of the characters of a regular expression character class,
    ''' such as "a-zA-Z0-9"; an empty text is not.
    ''' </summary>
    <Extension()>
    Public Function MatchesCharPattern(text As String, charPattern As String) As Boolean
        Return Regex.IsMatch(If(text, String.Empty), $"^[{charPattern}]+$")
    End Function

    <Extension()>
    Public Function EncodeBase64(text As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(text))
    End Function

    <Extension()>
    Public Function DecodeBytesBase64(text As String) As Byte()
        Return Convert.FromBase64String(text)
    End Function

    <Extension()>
    Public Function Lineas(text As String) As String()
        Return text.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
    End Function

    ''' <summary>
    ''' Marks a text that is not to be translated; it is returned as it is.
    ''' </summary>
    <Extension()>
    Public Function NoTranslate(text As String) As String
        Return text
    End Function

    ''' <summary>
    ''' The alias a domain is known by: its leftmost label, "shop" for "shop.example.com".
    ''' </summary>
    <Extension()>
    Public Function Cname(domain As String) As String
        Return domain.Split("."c).First
    End Function

    <Extension()>
    Public Function ToUri(text As String) As Uri
        Return New Uri(text)
    End Function

    ''' <summary>
    ''' Nothing when the text is no absolute address.
    ''' </summary>
    <Extension()>
    Public Function TryToUri(text As String) As Uri
        Dim result As Uri = Nothing
        Return If(Uri.TryCreate(text, UriKind.Absolute, result), result, Nothing)
    End Function

    <Extension()>
    Public Function ConvertTo(Of T)(text As String) As T
        Return Convert.ChangeType(text, If(Nullable.GetUnderlyingType(GetType(T)), GetType(T)), Globalization.CultureInfo.InvariantCulture)
    End Function

    <Extension()>
    Public Function Join(texts As IEnumerable(Of String), separator As String) As String
        Return String.Join(separator, texts)
    End Function

End Module
