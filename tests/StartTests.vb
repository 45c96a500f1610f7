Imports System.Collections.ObjectModel
Imports System.Diagnostics
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Jobs 1-3 and 20: the start, the start rules, a second launch, the log and the error message.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheStepsThenTheMainWindowWithSettingsNamedAfterUn()
        ' The folder NewAppFolder returns is the expected prefix for both settings paths checked
        ' below.
        Dim folder As String = NewAppFolder()
        Startup(Sample)
        Dim progress As frmProcess = Application.OpenForms.OfType(Of frmProcess)().Last()
        Dim form As New frmAltalio
        Try
            form.Show()
            ' Pump waits until the progress form is disposed, so the label and settings are
            ' checked only after the start steps have finished.
            Pump(Function() progress.IsDisposed)
            Assert.True(form.Visible)
            Assert.Equal("地図パラメータの取得完了", progress.lblMsg.Text)
            Assert.Equal(folder & "\system\demoMapConfig.xml", SystemProperty.MapConfigPath)
            Assert.Equal(folder & "\system\demoAltalioWindow.xml", SystemProperty.WinPosPath)
            Assert.True(CommandLineControl.cmbInfo.IsUseStockCode)
            Assert.Equal("丸の内ビル", CommandLineControl.cmbInfo.StockName)
        Finally
            ' Closing in Finally keeps the main window from staying open into later tests when an
            ' assertion fails.
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the built program with args, presses OK on the warning it shows, and returns its exit code.
    ''' </summary>
    Private Shared Function RunAlone(ByVal args As String) As Integer
        ' The program runs under mono from the test output folder, so the built exe must sit
        ' beside the test assembly.
        Dim info As New ProcessStartInfo("mono", "CAltalioSim.exe " & args) With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        Using program As Process = Process.Start(info)
            ' The shell waits one second, then up to 30 seconds for a window titled exactly OK,
            ' and clicks inside the first match at offset 20,10 so the warning is dismissed.
            Dim ok As Process = Process.Start(New ProcessStartInfo("sh", "-c ""sleep 1; w=$(timeout 30 xdotool search --sync --name '^OK$' | head -1); xdotool mousemove --window $w 20 10 click 1""") With {.UseShellExecute = False})
            ok.WaitForExit()
            ' The 30-second limit makes a program that never exits fail the test instead of
            ' hanging it, and ExitCode is only read after the exit.
            Assert.True(program.WaitForExit(30000))
            Return program.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub AStartWithoutArgumentsOrWithAShortOneWarnsAndExitsWithCode1()
        Assert.Equal(1, RunAlone(""))
        Assert.Equal(1, RunAlone("/a"))
    End Sub

    <Fact>
    Public Sub ShortArgumentFailsTheCommandLine()
        ' The first argument is valid, but the short "/a" alone makes InitCommandLine return
        ' False.
        SetCommandLine({"/sn:7", "/a"})
        Assert.False(CommandLineControl.InitCommandLine())
        ' With the unknown /xx:1 present it still returns True, the expected "8" shows that the
        ' later /sn:8 is kept, /us:2 gives False, and Address1 stays Nothing because no argument
        ' sets it.
        SetCommandLine({"/SN:7", "/us:2", "/xx:1", "/sn:8"})
        Assert.True(CommandLineControl.InitCommandLine())
        Assert.Equal("8", CommandLineControl.cmbInfo.StockNumber)
        Assert.False(CommandLineControl.cmbInfo.IsUseStockCode)
        Assert.Null(CommandLineControl.cmbInfo.Address1)
    End Sub

    <Fact>
    Public Sub ASecondLaunchShowsTheAlreadyRunningMessage()
        Dim app As Object = Global.C_AltalioSim.My.MyProject.Application
        Dim shown As frmMessage = Nothing
        ' The handler clicks OK so the message closes and the call can return.
        Answer(Sub() CallPrivate(app, "MyApplication_StartupNextInstance", app, New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({}), True)),
               handle:=Sub(f)
                           shown = DirectCast(f, frmMessage)
                           Assert.NotNull(shown.picIcon.Image)
                           Assert.StartsWith("本アプリケーションは既に起動しています。", shown.lblMsg.Text)
                           shown.btnOk.PerformClick()
                       End Sub)
        ' Without this check, a message that was never shown would pass silently.
        Assert.NotNull(shown)
    End Sub

    <Fact>
    Public Sub ErrorsGoToTheShiftJisLogAndAnUnhandledOneShowsTheSystemErrorMessage()
        Dim folder As String = NewAppFolder()
        Logger.LogWrite("読み込み失敗", Logger.MessageType.Err, New Exception("理由"))
        ' The Debug entry must not reach the log, while the Warn entry without an exception must.
        Logger.LogWrite("見えない", Logger.MessageType.Debug)
        Logger.LogWrite("例外なしの警告", Logger.MessageType.Warn)
        Dim message As String = Answer(Sub() Global.C_AltalioSim.My.MyApplication.Application_ThreadException(Nothing, New Threading.ThreadExceptionEventArgs(New Exception("原因"))))
        Assert.StartsWith("システムエラーが発生しました。", message)
        ' The log is named after today's date and read as code page 932, which is Shift JIS.
        Dim log As String = File.ReadAllText(Path.Combine(folder, Format(Now, "yyyy_MM_dd") & "_Altalio.log"), Text.Encoding.GetEncoding(932))
        Assert.Contains("【ログタイプ：Err】読み込み失敗", log)
        Assert.Contains("理由", log)
        Assert.Contains("【ログタイプ：Warn】例外なしの警告", log)
        Assert.Contains("システムエラー", log)
        Assert.Contains("原因", log)
        Assert.DoesNotContain("見えない", log)
    End Sub

End Class
