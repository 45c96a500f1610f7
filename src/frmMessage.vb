''' <summary>
''' Builds a small message window for a given MessageType: the constructor initializes the designer
''' controls, then sets icon, title and text, and only NextInstance has content, a warning that the
''' application is already running. On load it stays on top and activates; OK closes it.
''' </summary>
Public Class frmMessage
    Public Enum MessageType
        NextInstance
    End Enum

    Public Sub New(ByVal type As MessageType)

        InitializeComponent()
        Me.CreateMessage(type)
    End Sub

    Private Sub CreateMessage(ByVal type As MessageType)
        Select Case type
            Case MessageType.NextInstance
                Me.picIcon.Image = My.Resources.Alert
                Me.Text = "警告"
                Me.lblMsg.Text = "本アプリケーションは既に起動しています。" & vbCrLf & "複数起動は許可していません。"
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TopMost = True
        Me.Activate()
    End Sub
End Class
