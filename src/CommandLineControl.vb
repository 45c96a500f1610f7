''' <summary>
''' Parses the process's command-line arguments into the shared CommandLineInfo in cmbInfo.
''' InitCommandLine replaces cmbInfo and then fills it, so cmbInfo should be read only after that
''' call. Each argument is a four-character key such as /sn:, matched without regard to case,
''' followed by its value. Unknown keys are ignored, and a repeated key keeps its last value.
''' </summary>
Public Class CommandLineControl
    Public Shared cmbInfo As CommandLineInfo

    ''' <summary>
    ''' コマンドラインの初期化
    ''' </summary>
    ''' <returns>初期化に成功した場合True、失敗した場合False</returns>
    ''' <remarks></remarks>
    Public Shared Function InitCommandLine() As Boolean

        cmbInfo = New CommandLineInfo

        'コマンドラインを取得する
        Return GetCommandLine()

    End Function

    ''' <summary>
    ''' コマンドラインの内容を格納する
    ''' </summary>
    ''' <returns>取得に成功した場合True、失敗した場合Falseを返す</returns>
    ''' <remarks></remarks>
    Private Shared Function GetCommandLine() As Boolean
        Dim sTmp As String
        Dim sIdx As String
        Dim sValue As String
        Dim sIdxLen As Integer = 4      'インデックス文字数
        Dim sValueIdx As Integer = 4    '値のIndex
        Try
            ' An argument shorter than four characters makes Substring throw, and the Catch then
            ' returns False. Fields parsed before that argument stay set, and later arguments are
            ' not read.
            For Each sTmp In My.Application.CommandLineArgs
                'Indexと値をわける
                sIdx = sTmp.Substring(0, sIdxLen)
                sValue = sTmp.Substring(sValueIdx)
                Logger.LogWrite(sIdx + sValue, Logger.MessageType.Debug)

                'コマンドラインのインデックス
                Select Case sIdx.ToLower
                    Case "/sn:"
                        cmbInfo.StockNumber = sValue
                    Case "/sc:"
                        cmbInfo.StockCode = sValue
                    Case "/na:"
                        cmbInfo.StockName = sValue
                    Case "/a1:"
                        cmbInfo.Address1 = sValue
                    Case "/a2:"
                        cmbInfo.Address2 = sValue
                    Case "/un:"
                        cmbInfo.UniqueName = sValue
                    Case "/us:"
                        ' Only the exact value 1 turns this on; any other value, including an
                        ' empty one, gives False.
                        cmbInfo.IsUseStockCode = (sValue = "1")
                End Select
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
