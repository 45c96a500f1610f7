' Sets up the application when it starts. It registers handlers for unhandled exceptions on the UI
' thread and on other threads, insists on command-line arguments, and parses them. After parsing
' it starts a startup thread and builds the settings file paths from the app path and the
' UniqueName. It then loads window-position and map-config data from those paths. Missing or
' unparsable arguments end the process with exit code 1. A later launch makes the running instance
' show a notice dialog.
Namespace My
    Partial Friend Class MyApplication

        ''' <summary>Startupイベント</summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

            'スレッド例外イベントをコード上でも有効化
            '(app.configのthrowExceptionOnIOSErrorの設定でも有効化できる)
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Application_ThreadException
            'UIスレッド外の未処理例外をキャッチする場合
            AddHandler Threading.Thread.GetDomain().UnhandledException, AddressOf Application_UnhandledException

            ' Starting with no arguments is refused: the user gets a warning and the process exits
            ' before any paths or data are set up.
            If Me.CommandLineArgs.Count <> 0 Then
                ' UniqueName prefixes the settings file names below, so each UniqueName gets its
                ' own files, e.g. AppPath "C:\App" and "A" give "C:\App\system\AAltalioWindow.xml".
                If CommandLineControl.InitCommandLine() Then
                    '起動スレッドを開始
                    ThreadControl.StartThread()
                    Logger.LogWrite("起動準備スレッド開始", Logger.MessageType.Debug, Nothing)

                    'ウインドウ位置情報ファイルのパスを作成
                    SystemProperty.WinPosPath = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & Utils.AddBackslashEndsWith(SystemDefine.SYSTEM_DIR, "\") + CommandLineControl.cmbInfo.UniqueName + SystemDefine.WINDOW_XML
                    'ウインドウ位置情報を初期化
                    WindowPosition.InitDataSet()
                    '地図設定ファイルのパスを作成
                    SystemProperty.MapConfigPath = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & Utils.AddBackslashEndsWith(SystemDefine.SYSTEM_DIR, "\") + CommandLineControl.cmbInfo.UniqueName + SystemDefine.MAP_CONFIG_XML
                    '地図設定用XMLを初期化
                    XMLMapConfig.InitXML(SystemProperty.MapConfigPath)

                    'パス組み立て
                    SystemProperty.MapImageDir = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & SystemDefine.MAP_DIR
                    ' The map image and icon folders do not include UniqueName, so every
                    ' UniqueName shares them.
                    SystemProperty.MapIconDir = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & SystemDefine.MAP_ICON_DIR
                Else
                    ' When InitCommandLine returns False, the process stops here with exit code 1,
                    ' so cmbInfo is never used to build paths.
                    MessageBox.Show("コマンドラインの取得に失敗しました。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Environment.Exit(1)
                End If
            Else
                MessageBox.Show("本アプリケーションは単体起動はできません。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Environment.Exit(1)
            End If

        End Sub

        ''' <summary>
        ''' The application framework raises this in the running instance when another copy is
        ''' launched. The OpenForms check keeps a second dialog from stacking on one already shown,
        ''' and ShowDialog blocks until the user closes it.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

            '起動時に2個目のインスタンスから通知されたときに処理する

            If My.Application.OpenForms("frmMessage") Is Nothing Then
                Using fm As New frmMessage(frmMessage.MessageType.NextInstance)
                    fm.ShowDialog()
                End Using
            End If

        End Sub

        ''' <summary>
        ''' Windows Forms raises this for exceptions left unhandled on the UI thread's message loop.
        ''' </summary>
        Public Shared Sub Application_ThreadException(ByVal sender As System.Object, ByVal e As Threading.ThreadExceptionEventArgs)
            '例外が発生した
            ShowErrorMessage(e.Exception, "Application.ThreadExceptionによる例外通知です。")

        End Sub

        ''' <summary>
        ''' Exceptions from other threads arrive here, and a non-Nothing object is passed to the
        ''' same reporting routine.
        ''' </summary>
        Public Shared Sub Application_UnhandledException(ByVal sender As System.Object, ByVal e As UnhandledExceptionEventArgs)
            'UIスレッド外で例外が発生した

            '例外オブジェクトを取得
            Dim objError As System.Exception = DirectCast(e.ExceptionObject, System.Exception)

            If objError IsNot Nothing Then
                'メッセージボックスを表示する
                ShowErrorMessage(objError, "Application.UnhandledExceptionによる例外通知です。")
            End If

        End Sub


        ''' <summary>
        ''' Both handlers report through here: the exception is logged at Err level, then the user
        ''' sees a fixed error dialog.
        ''' </summary>
        Public Shared Sub ShowErrorMessage(ByVal ex As Exception, ByVal extraMessage As String)
            'エラーが発生したことをログに書き込む
            Logger.LogWrite("システムエラー", Logger.MessageType.Err, ex)

            'メッセージボックスを表示する
            MessageBox.Show("システムエラーが発生しました。" & vbCrLf & _
                "ご不便をお掛けしまして申し訳ございません" & vbCrLf & _
                "お手数ですがサポートまでお問い合わせ下さい", "システムエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Sub

    End Class
End Namespace
