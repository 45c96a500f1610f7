Imports System.Threading
''' <summary>
''' Shows frmProcess while the main window loads. It is shown on the calling thread: under Mono's
''' X11 driver a second thread running a message loop hangs the windows this thread creates.
''' </summary>
Public Class ProcessThread
    Implements IDisposable

    Private disposedValue As Boolean
    Private form As New frmProcess

    Public Sub Run()
        form.Show()
    End Sub

    Public Sub EndProcess()
        Try
            If (Not form Is Nothing) Then
                System.Threading.Thread.Sleep(100)
                ' Afterwards form is Nothing, so a second EndProcess does nothing.
                form.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf Close))
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    Public Delegate Sub DeSendMessage(msg As String)
    Public Sub WriteMessage(msg As String)
        Try
            Threading.Thread.Sleep(100)
            Dim dEvent As DeSendMessage = New DeSendMessage(AddressOf SendMessage)
            form.Invoke(dEvent, New Object() {msg})
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    Private Sub SendMessage(msg As String)
        form.WriteMessage(msg)
    End Sub

    Private Sub Close()
        Try
            form.Close()
            form.Dispose()
            form = Nothing
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Holds nothing to release. The form is disposed by Close.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
