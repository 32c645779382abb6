Public Class SydadexException
    Inherits Exception

    ''' <summary>
    ''' Whether the error is to be reported as a fault; an expected failure passes False.
    ''' </summary>
    Public ReadOnly Property Report As Boolean = True

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception, Optional report As Boolean = True)
        MyBase.New(message, inner)
        Me.Report = report
    End Sub
End Class

Public Class DownloadingException
    Inherits SydadexException

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class

Public Class NotExpectedException
    Inherits SydadexException

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Shared Sub Assert(condition As Boolean, message As String)
        If Not condition Then Throw New NotExpectedException(message)
    End Sub
End Class

''' <summary>
''' Settings of the whole process.
''' </summary>
Public NotInheritable Class Globals
    ''' <summary>
    ''' Credentials by host name, sent to that host's downloads.
    ''' </summary>
    Public Shared Property CredentialsProvider As Dictionary(Of String, Net.NetworkCredential)
End Class
