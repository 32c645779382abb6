Imports System.IO
Imports System.Net
Imports System.Runtime.CompilerServices

Public Module Extensiones

    ''' <summary>
    ''' The field's value, made by the factory and kept in the field the first time.
    ''' </summary>
    <Extension()>
    Public Function SetIfNull(Of T)(ByRef field As T, factory As Func(Of T)) As T
        If field Is Nothing Then field = factory()
        Return field
    End Function

    <Extension()>
    Public Function Cast(Of T)(value As Object) As T
        Return CType(value, T)
    End Function

    ''' <summary>
    ''' The value an unset variable of the type holds: Nothing, or zero for a value type.
    ''' </summary>
    <Extension()>
    Public Function DefaultValue(type As Type) As Object
        Return If(type.IsValueType, Activator.CreateInstance(type), Nothing)
    End Function

    <Extension()>
    Public Function FirstNotNull(Of T)(items As IEnumerable(Of T)) As T
        Return items.FirstOrDefault(Function(i) i IsNot Nothing)
    End Function

    <Extension()>
    Public Function AllButLast(Of T)(items As IEnumerable(Of T)) As IEnumerable(Of T)
        Return items.SkipLast(1)
    End Function

    <Extension()>
    Public Function TruncateTime(value As Date) As Date
        Return value.Date
    End Function

    <Extension()>
    Public Function SecondsToTimeSpan(seconds As Integer) As TimeSpan
        Return TimeSpan.FromSeconds(seconds)
    End Function

    <Extension()>
    Public Sub Sleep(time As TimeSpan)
        Threading.Thread.Sleep(time)
    End Sub

    <Extension()>
    Public Function IsSuccessStatusCode(status As HttpStatusCode) As Boolean
        Return status >= 200 AndAlso status <= 299
    End Function

    <Extension()>
    Public Function ReadAllBytes(stream As Stream) As Byte()
        Using ms As New MemoryStream
            stream.CopyTo(ms)
            Return ms.ToArray
        End Using
    End Function

    <Extension()>
    Public Sub WriteBinaryStream(file As FileInfo, stream As Stream)
        Using target = file.Create
            stream.CopyTo(target)
        End Using
    End Sub

    <Extension()>
    Public Function RemoveQueryAndAnchor(uri As Uri) As Uri
        Return New Uri(uri.GetLeftPart(UriPartial.Path))
    End Function

    ''' <summary>
    ''' The address of the host alone: scheme://host.
    ''' </summary>
    <Extension()>
    Public Function BaseUri(uri As Uri) As Uri
        Return New Uri(uri.GetLeftPart(UriPartial.Authority))
    End Function

    ''' <summary>
    ''' The address as a folder: ending in a slash.
    ''' </summary>
    <Extension()>
    Public Function ToDirectoryUri(uri As Uri) As Uri
        Return If(uri.AbsolutePath.EndsWith("/"), uri, New Uri(uri.ToString & "/"))
    End Function

    ''' <summary>
    ''' The entry's path, a folder's ending in a slash.
    ''' </summary>
    <Extension()>
    Public Function UsablePath(content As Octokit.RepositoryContent) As String
        Return If(content.Type = Octokit.ContentType.Dir, content.Path & "/", content.Path)
    End Function

End Module
