' Implements IMessageBox through SydadexWpfMessajeBox. Messages are marshalled onto the WPF
' dispatcher, and dialog answers are mapped to QuestionResult.
Imports System.Windows
Imports System.Windows.Threading
Imports Sydadex.Common

Public Class WpfMessageBox
    Implements IMessageBox

    Private Const MessageTitle As String = "Sydadex"

    Private Sub IMessageBox_Message(msg As Message) Implements IMessageBox.Message
        Dim dispatcher As Dispatcher = Application.Current?.Dispatcher
        ' Without a current Application there is no dispatcher, so the box is shown directly on
        ' the calling thread.
        If dispatcher IsNot Nothing Then
            Dim act As Action = Sub() ShowMessageBox(msg)
            ' When any window reports errors, the message is queued at Loaded priority and the
            ' call returns without waiting; otherwise Invoke runs it synchronously.
            If ExtensionesDeApplication.WindowsWithErrors(Application.Current).Count > 0 Then
                dispatcher.BeginInvoke(act, DispatcherPriority.Loaded)
                Return
            End If
            dispatcher.Invoke(act)
            Return
        End If
        ShowMessageBox(msg)
    End Sub

    Private Sub ShowMessageBox(msg As Message)
        SydadexWpfMessajeBox.Show(msg)
    End Sub

    Private Function IMessageBox_Question(msg As Message) As QuestionResult Implements IMessageBox.Question
        Dim result As QuestionResult
        Dim answer As MessageBoxResult = SydadexWpfMessajeBox.AskQuestion(msg)
        If answer = MessageBoxResult.Cancel Then
            result = QuestionResult.Cancel
        ElseIf answer = MessageBoxResult.Yes Or answer = MessageBoxResult.OK Then
            result = QuestionResult.Yes
        Else
            result = QuestionResult.No
        End If
        Return result
    End Function

End Class
