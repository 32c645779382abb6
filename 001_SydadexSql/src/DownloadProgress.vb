''' <summary>
''' Follows a download: the bytes received so far go to the progress action, the log lines to the
''' log, and ContentLength holds what the server announced.
''' </summary>
Public Class DownloadProgress
    Implements IProgress(Of Long), SimpleLog

    Private ReadOnly OnProgress As Action(Of Long)
    Private ReadOnly Log As SimpleLog

    Public Property ContentLength As Long?

    Public Sub New(Optional onProgress As Action(Of Long) = Nothing, Optional log As SimpleLog = Nothing)
        Me.OnProgress = onProgress
        Me.Log = log
    End Sub

    Public Sub Report(bytes As Long) Implements IProgress(Of Long).Report
        OnProgress?.Invoke(bytes)
    End Sub

    Public Sub WriteLog(text As String) Implements SimpleLog.WriteLog
        Log?.WriteLog(text)
    End Sub
End Class
