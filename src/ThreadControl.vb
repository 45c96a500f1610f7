''' <summary>
''' Holds one shared ProcessThread. StartThread creates and shows it, WriteMessage forwards text to
''' it, and EndThread closes, disposes and clears it. Before StartThread, WriteMessage throws on the
''' Nothing field, while EndThread logs the error.
''' </summary>
Public Class ThreadControl
    Private Shared _processThread As ProcessThread

    Public Shared Sub StartThread()
        _processThread = New ProcessThread
        _processThread.Run()
    End Sub

    Public Shared Sub EndThread()
        Try
            _processThread.EndProcess()
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        Finally
            If (Not _processThread Is Nothing) Then _processThread.Dispose()
            _processThread = Nothing
        End Try
    End Sub

    Public Shared Sub WriteMessage(ByVal msg As String)
        _processThread.WriteMessage(msg)
    End Sub

End Class
