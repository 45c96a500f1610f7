Imports System.Threading
''' <summary>
''' Shows frmProcess modally on a thread of its own. Every other thread reaches the form only
''' through Invoke.
''' </summary>
Public Class ProcessThread
    Implements IDisposable

    Private disposedValue As Boolean
    Private _thread As Threading.Thread
    Private form As New frmProcess

    Public Sub Run()
        ' Each Sleep gives the worker time to create the form handle. Invoke throws if it runs
        ' before the handle exists, and the callers only log that.
        Threading.Thread.Sleep(100)
        _thread = New System.Threading.Thread(AddressOf StartProcess)
        _thread.Start()
    End Sub

    Public Sub EndProcess()
        Try
            If (Not form Is Nothing) Then
                System.Threading.Thread.Sleep(100)
                ' Close runs on the form's thread and ends ShowDialog, which lets the worker
                ' thread finish. Afterwards form is Nothing, so a second EndProcess does nothing.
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

    Private Sub StartProcess()
        form.ShowDialog()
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
