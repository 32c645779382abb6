''' <summary>
''' Minimal logging contract: one method that receives the text to write.
''' </summary>
Public Interface SimpleLog
    Sub WriteLog(ByVal text As String)
End Interface
