''' <summary>
''' What the session has done (downloads, steps), each with its start and, once stopped, its time.
''' </summary>
Public Class SessionInformation
    Public Shared ReadOnly Items As New List(Of SessionInformation)

    Public ReadOnly Property Text As String
    Public ReadOnly Property Start As Date = Date.Now
    Public Property Elapsed As TimeSpan?

    Public Sub New(text As String)
        Me.Text = text
    End Sub

    Public Sub [Stop]()
        Elapsed = Date.Now - Start
    End Sub

    Public Shared Function Add(Of T As SessionInformation)(item As T) As T
        SyncLock Items
            Items.Add(item)
        End SyncLock
        Return item
    End Function

    ''' <summary>
    ''' Records the text and times the action.
    ''' </summary>
    Public Shared Sub Add(text As String, action As Action)
        Dim item = Add(New SessionInformation(text))
        Try
            action()
        Finally
            item.Stop()
        End Try
    End Sub
End Class

Public Class UriDownloadedInformation
    Inherits SessionInformation

    Public ReadOnly Property Uri As Uri

    Public Sub New(uri As Uri)
        MyBase.New($"Download {uri}")
        Me.Uri = uri
    End Sub
End Class
