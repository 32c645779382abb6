Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.CompilerServices

''' <summary>
''' The name a type is written under in a Sydadex serialization (SDL), and how it is written.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Interface)>
Public Class SDLAttribute
    Inherits Attribute

    Public ReadOnly Property Name As String
    Public ReadOnly Property Mode As SerializationModes

    Public Sub New(name As String, Optional mode As SerializationModes = SerializationModes.Normal)
        Me.Name = name
        Me.Mode = mode
    End Sub
End Class

''' <summary>
''' A property that is neither written nor read back.
''' </summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
Public Class NoSerializeAttribute
    Inherits Attribute
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class SerializationPriorityAttribute
    Inherits Attribute

    Public ReadOnly Property Priority As SerializationPriorities

    Public Sub New(priority As SerializationPriorities)
        Me.Priority = priority
    End Sub
End Class

Public Module ExtensionesDeSerializacion

    ''' <summary>
    ''' Builds the object an SDL text describes: the type's SDL name or class name, then
    ''' (Property = value, ...), a value being 'text' (a quote doubled inside), a number, true,
    ''' false, null or an object written the same way. Names compare without regard to case. When
    ''' T is an interface or abstract, the class that implements it and carries that name, in an
    ''' assembly loaded or referenced by a loaded one, is created.
    ''' </summary>
    <Extension()>
    Public Function SydadexDeserialize(Of T)(text As String) As T
        Return ReadObject(text, 0, GetType(T))
    End Function

    ''' <summary>
    ''' The object written at pos as NAME (...), leaving pos after its ')'. A property's value
    ''' may itself be such an object, read as the property's type.
    ''' </summary>
    Private Function ReadObject(text As String, ByRef pos As Integer, target As Type) As Object
        Dim open = text.IndexOf("("c, pos)
        If open < 0 Then Throw New FormatException("SDL: '(' expected.")
        Dim name = text.Substring(pos, open - pos).Trim
        Dim type = FindSdlType(target, name)
        Dim result = Activator.CreateInstance(type)
        pos = open + 1
        SkipBlanks(text, pos)
        If text(pos) = ")"c Then pos += 1 : Return result
        Do
            Dim equals = text.IndexOf("="c, pos)
            If equals < 0 Then Throw New FormatException("SDL: '=' expected.")
            Dim propertyName = text.Substring(pos, equals - pos).Trim
            pos = equals + 1
            Dim prop = type.GetProperties.Single(Function(p) String.Equals(p.Name, propertyName, StringComparison.OrdinalIgnoreCase))
            Dim mark = text.IndexOfAny({"("c, ","c, ")"c, "'"c}, pos)
            Dim value = If(mark >= 0 AndAlso text(mark) = "("c, ReadObject(text, pos, prop.PropertyType), ConvertValue(ReadValue(text, pos), prop.PropertyType))
            If prop.GetCustomAttribute(Of NoSerializeAttribute)(True) Is Nothing Then
                prop.SetValue(result, value)
            End If
            SkipBlanks(text, pos)
            If text(pos) = ")"c Then Exit Do
            If text(pos) <> ","c Then Throw New FormatException("SDL: ',' or ')' expected.")
            pos += 1
        Loop
        pos += 1
        Return result
    End Function

    Private Function FindSdlType(target As Type, name As String) As Type
        Dim loaded = AppDomain.CurrentDomain.GetAssemblies
        Dim assemblies = loaded.Concat(loaded.SelectMany(Function(a) a.GetReferencedAssemblies).Select(Function(n) [Try](Function() Assembly.Load(n), Nothing))).
            Where(Function(a) a IsNot Nothing).Distinct
        Dim candidates = assemblies.SelectMany(Function(a) [Try](Function() a.GetTypes, New Type() {})).
            Where(Function(c) c.IsClass AndAlso Not c.IsAbstract AndAlso target.IsAssignableFrom(c))
        Return candidates.First(Function(c) String.Equals(c.GetCustomAttribute(Of SDLAttribute)?.Name, name, StringComparison.OrdinalIgnoreCase) OrElse
                                            String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Sub SkipBlanks(text As String, ByRef pos As Integer)
        Do While Char.IsWhiteSpace(text(pos))
            pos += 1
        Loop
    End Sub

    ''' <summary>
    ''' The value at pos, as text (Nothing for null), leaving pos after it.
    ''' </summary>
    Private Function ReadValue(text As String, ByRef pos As Integer) As String
        SkipBlanks(text, pos)
        If text(pos) = "'"c Then
            Dim value As New Text.StringBuilder
            pos += 1
            Do
                If text(pos) = "'"c Then
                    If pos + 1 < text.Length AndAlso text(pos + 1) = "'"c Then
                        pos += 1
                    Else
                        pos += 1
                        Return value.ToString
                    End If
                End If
                value.Append(text(pos))
                pos += 1
            Loop
        End If
        Dim start = pos
        Do While pos < text.Length AndAlso text(pos) <> ","c AndAlso text(pos) <> ")"c
            pos += 1
        Loop
        Dim word = text.Substring(start, pos - start).Trim
        If word.Equals("null", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        If Not word.Equals("true", StringComparison.OrdinalIgnoreCase) AndAlso Not word.Equals("false", StringComparison.OrdinalIgnoreCase) AndAlso
           Not Double.TryParse(word, NumberStyles.Float, CultureInfo.InvariantCulture, Nothing) Then
            Throw New FormatException($"SDL: '{word}' is no value.")
        End If
        Return word
    End Function

    Private Function ConvertValue(value As String, target As Type) As Object
        If value Is Nothing Then Return Nothing
        target = If(Nullable.GetUnderlyingType(target), target)
        If target.IsEnum Then Return [Enum].Parse(target, value, True)
        Return Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
    End Function

End Module
