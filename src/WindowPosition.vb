' Saves and restores a form's position, size and maximized state through an XML file at
' SystemProperty.WinPosPath. InitDataSet must run first to load the file into the shared DataSet,
' or to start an empty one. ReadWindowPosition then applies a form's saved values, and
' WriteWindowPosition updates or adds that form's table and rewrites the whole file. Each form
' gets a table named after Form.Name whose first row holds Left, Top, Width, Height and
' WindowState, so two forms with the same name share one entry.
Imports System.IO

Public Class WindowPosition
    Private Shared dsWindow As DataSet

    ''' <summary>
    ''' データセット初期化
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InitDataSet() As Boolean
        ' There is no Try here: an unreadable or malformed XML file makes ReadXml throw out to the
        ' caller. Otherwise the result is always True.
        If File.Exists(SystemProperty.WinPosPath) Then
            '存在する場合
            dsWindow = New DataSet("WindowPosition")
            dsWindow.ReadXml(SystemProperty.WinPosPath)
        Else
            dsWindow = New DataSet("WindowPosition")

        End If
        Return True

    End Function

    ''' <summary>
    ''' 画面位置を取得する
    ''' </summary>
    ''' <param name="f"></param>
    ''' <remarks></remarks>
    Public Shared Sub ReadWindowPosition(ByRef f As Form)
        Try
            If dsWindow.Tables.Contains(f.Name) Then
                '存在する場合
                'ウィンドウの状態によって動作を変える
                Select Case CInt(dsWindow.Tables(f.Name).Rows(0)("WindowState"))
                    Case FormWindowState.Normal
                        f.Left = dsWindow.Tables(f.Name).Rows(0)("Left")
                        f.Top = dsWindow.Tables(f.Name).Rows(0)("Top")
                        f.Width = dsWindow.Tables(f.Name).Rows(0)("Width")
                        f.Height = dsWindow.Tables(f.Name).Rows(0)("Height")
                        f.WindowState = FormWindowState.Normal
                    Case FormWindowState.Maximized
                        f.WindowState = FormWindowState.Maximized
                End Select
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    Public Shared Sub WriteWindowPosition(ByVal f As Form)

        Try
            ' Minimized forms are skipped, so their bounds never overwrite the last usable
            ' position.
            If f.WindowState <> FormWindowState.Minimized Then

                If dsWindow.Tables.Contains(f.Name) Then
                    '存在する場合
                    dsWindow.Tables(f.Name).Rows(0)("Left") = f.Left
                    dsWindow.Tables(f.Name).Rows(0)("Top") = f.Top
                    dsWindow.Tables(f.Name).Rows(0)("Width") = f.Width
                    dsWindow.Tables(f.Name).Rows(0)("Height") = f.Height

                    Select Case f.WindowState
                        Case FormWindowState.Normal
                            dsWindow.Tables(f.Name).Rows(0)("WindowState") = CInt(FormWindowState.Normal)
                        Case FormWindowState.Maximized
                            dsWindow.Tables(f.Name).Rows(0)("WindowState") = CInt(FormWindowState.Maximized)
                    End Select

                Else

                    CreateTable(f)
                End If

                dsWindow.WriteXml(SystemProperty.WinPosPath)
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    Private Shared Sub CreateTable(ByVal f As Form)

        ' Columns must be added in the same order as the Rows.Add values below.
        Dim dtNew As DataTable = dsWindow.Tables.Add(f.Name)
        Dim wState As Integer
        Select Case f.WindowState
            Case FormWindowState.Normal
                wState = FormWindowState.Normal
            Case FormWindowState.Maximized
                wState = FormWindowState.Maximized
        End Select

        dtNew.Columns.Add("Left", GetType(Integer))
        dtNew.Columns.Add("Top", GetType(Integer))
        dtNew.Columns.Add("Width", GetType(Integer))
        dtNew.Columns.Add("Height", GetType(Integer))
        dtNew.Columns.Add("WindowState", GetType(Integer))
        dtNew.Rows.Add(f.Left, f.Top, f.Width, f.Height, wState)
    End Sub
End Class
