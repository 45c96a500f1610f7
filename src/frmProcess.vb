''' <summary>
''' Progress window shown during start-up; ProcessThread shows it and passes it the steps.
''' </summary>
Public Class frmProcess

    ''' <summary>
    ''' Shows the start-up step it is given, e.g. 「地図パラメータを取得中」. The window shares the
    ''' thread that is loading the main window, so it is drawn here.
    ''' </summary>
    Public Sub WriteMessage(ByVal msg As String)
        Me.lblMsg.Text = msg
        Application.DoEvents()
    End Sub

End Class
