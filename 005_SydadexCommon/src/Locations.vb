Imports System.IO

''' <summary>
''' A place that holds files or folders (a disk, a repository...), addressed by its Localizator.
''' </summary>
Public Interface ILocation
    ReadOnly Property Localizator As String
    Function Exists() As Boolean
    Sub Delete()
    ''' <summary>
    ''' Nothing at the root.
    ''' </summary>
    Function ParentDirectory() As IDirectoryLocation
End Interface

Public Interface IDirectory
    Sub Create()
End Interface

Public Interface IReadBytes
    Function ReadAllBytes() As Byte()
End Interface

Public Interface IWriteBytes
    Sub WriteBytes(content As Byte())
End Interface

Public Interface IWriteText
    Sub WriteText(content As String, Optional engine As Sql.EngineContext = Nothing)
End Interface

Public Interface IWritableUnit
    ReadOnly Property IsReadOnly As Boolean
    Sub UpdateReadOnlyState()
End Interface

Public Interface IWritableText
    Inherits IWriteText
    ReadOnly Property IsReadOnly As Boolean
End Interface

Public Interface IFileLocation
    Inherits ILocation, IReadBytes, IWriteBytes, IWritableUnit
    ReadOnly Property FileName As String
End Interface

Public Interface IDirectoryLocation
    Inherits ILocation, IDirectory
    ReadOnly Property DirectoryName As String
    Function Combine(filePath As String) As IFileLocation
    Function CombineDirectory(directoryPath As String) As IDirectoryLocation
    ''' <summary>
    ''' The files whose names match the wildcard pattern, in this folder alone or in every folder
    ''' below it too.
    ''' </summary>
    Function GetFiles(pattern As String, mode As SearchOption) As IEnumerable(Of IFileLocation)
    Function GetDirectories() As IEnumerable(Of IDirectoryLocation)
    Function GetAllPaths() As IEnumerable(Of String)
End Interface

''' <summary>
''' The protocols of addresses that are no file system path, such as github://.
''' </summary>
Public Enum CustomProtocols
    GitHub
End Enum

''' <summary>
''' Marks the location class that serves a custom protocol.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public Class MarkAttribute
    Inherits Attribute

    Public ReadOnly Property Protocol As CustomProtocols

    Public Sub New(protocol As CustomProtocols)
        Me.Protocol = protocol
    End Sub
End Class

''' <summary>
''' A path written as scheme://host/path, read as written (no escaping, case kept).
''' </summary>
Public Class GenericPathString
    Private ReadOnly Text As String
    Public ReadOnly Property Host As String
    ''' <summary>
    ''' What follows the host, from its slash on; empty when nothing follows.
    ''' </summary>
    Public ReadOnly Property Path As String

    Public Sub New(text As String)
        Me.Text = text
        Dim start = text.IndexOf("://")
        start = If(start < 0, 0, start + 3)
        Dim [end] = text.IndexOf("/"c, start)
        If [end] < 0 Then [end] = text.Length
        Host = text.Substring(start, [end] - start)
        Path = text.Substring([end])
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function

    Public Shared Widening Operator CType(text As String) As GenericPathString
        Return New GenericPathString(text)
    End Operator
End Class

Public Module ExtensionesDeDirectoryLocation
    Public Function GetFilesTopDirectory(directory As IDirectoryLocation) As IEnumerable(Of IFileLocation)
        Return directory.GetFiles("*", SearchOption.TopDirectoryOnly)
    End Function
End Module
