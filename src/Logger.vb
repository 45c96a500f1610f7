Public Class Logger

    Public Enum MessageType
        Debug
        Warn
        [Err]
        Fatal
        Log
    End Enum

    ''' <summary>
    ''' ログを書き込む
    ''' </summary>
    ''' <param name="msg">書き込むメッセージ</param>
    ''' <param name="mtype">メッセージのタイプ</param>
    ''' <param name="ex">例外内容</param>
    ''' <remarks></remarks>
    Public Shared Sub LogWrite(ByVal msg As String, ByVal mtype As MessageType, _
            Optional ByVal ex As Exception = Nothing)
        ' Debug messages are written nowhere. Any error while logging, including a failure to open
        ' the file, is swallowed so logging never breaks the caller.
        Try
            'ログ講座
            Dim log As Logger = New Logger()
            'ログタイプがError、Warn、Fatalならファイルへも書き込む
            If mtype = MessageType.Err OrElse mtype = MessageType.Warn OrElse mtype = MessageType.Fatal Then
                ' Err, Warn and Fatal add ex's message and stack trace when an exception is passed.
                log.FileLogWrite(If(ex Is Nothing, msg, msg + vbNewLine + ex.Message + vbNewLine + ex.StackTrace), mtype.ToString())
            ElseIf mtype = MessageType.Log Then
                log.FileLogWrite(msg, mtype.ToString())
            End If

        Catch ex2 As Exception
            '例外エラーメッセージを表示しない
        End Try
    End Sub

    ''' <summary>
    ''' ログ講座(標準出力)
    ''' </summary>
    ''' <param name="msg">書き込むログメッセージ</param>
    ''' <param name="mtype">書きこむログタイプ</param>
    ''' <remarks></remarks>
    Private Sub ConsoleLogWrite(ByVal msg As String, ByVal mtype As String)
        Console.WriteLine(String.Format("{0} 【ログタイプ：{1}】{2}", _
        Format(Now, "yyyy/MM/dd HH:mm:ss"), mtype, msg))
    End Sub

    ''' <summary>
    ''' ログ出力(ファイル)
    ''' </summary>
    ''' <param name="msg">書き込むログメッセージ</param>
    ''' <param name="mtype">書きこむログタイプ</param>
    ''' <remarks></remarks>
    Private Sub FileLogWrite(ByVal msg As String, ByVal mtype As String)
        ' One file per day, named like yyyy_MM_dd_Altalio.log in the application folder. Slashes
        ' are replaced because they cannot appear in file names.
        Dim defLogFileName As String = Replace(Format(Now.Date, "yyyy/MM/dd"), "/", "_")
        Dim defWriteLogSaveFilePath As String = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") + defLogFileName + "_Altalio.log"
        ' Opened in append mode with code page 932 (Shift_JIS) for the Japanese text, and reopened
        ' and closed for every line.
        Dim writer As System.IO.StreamWriter = New System.IO.StreamWriter(defWriteLogSaveFilePath, True, System.Text.Encoding.GetEncoding(932))
        Try
            writer.WriteLine(String.Format("{0} 【ログタイプ：{1}】{2}", _
            Format(Now, "yyyy/MM/dd HH:mm:ss"), mtype, msg))
            writer.Flush()
        Finally
            If Not writer Is Nothing Then
                writer.Dispose()
            End If
        End Try
    End Sub

End Class
