' Owns one OleDb connection, an optional transaction and at most one open data reader, and runs
' SQL text through them for subclasses such as DBLatLon. The constructor either borrows a caller's
' connection or opens its own from a settings template, and that choice later decides what
' AllClose releases. Every command helper attaches the current transaction when one is set, so
' statements issued between BeginTransaction and Commit or RollBack share it. Reads go through
' ExecuteReader, Read, the typed field getters and ReaderClose, all using the one shared reader
' field. The command helpers, Commit, RollBack, ConnOpen and AllClose log failures through Logger
' before rethrowing.
Imports System.Data.OleDb

''' <summary>
''' Only subclasses construct it, and Dispose or a subclass close method must be called to release a
''' connection it opened itself.
''' </summary>
Public MustInherit Class DBWrapper
    Implements IDisposable
    ''' <summary>
    ''' Set after the first Dispose, so repeat calls skip AllClose.
    ''' </summary>
    Private disposedValue As Boolean

    'IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Releases the connection, transaction and reader through AllClose.
        If Not Me.disposedValue Then
            ' AllClose runs only when disposing is True, that is, for an explicit Dispose call.
            If disposing Then AllClose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private _conn As OleDbConnection
    ''' <summary>
    ''' True only when the constructor opened the connection itself. AllClose then disposes the
    ''' transaction and closes the connection; otherwise it leaves both to the caller.
    ''' </summary>
    Private _isNewConn As Boolean
    'data
    Private _oleDbTran As OleDbTransaction
    ''' <summary>
    ''' The one reader shared by ExecuteReader, Read, the field getters and ReaderClose. A new
    ''' ExecuteReader overwrites this reference.
    ''' </summary>
    Private _oleDbReader As OleDbDataReader
    Private _oleDbAdapter As OleDbDataAdapter



    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub New(oleConn As OleDbConnection, Optional oleTran As OleDbTransaction = Nothing)
        '引数で接続を渡されてないので、新規で生成する。
        If (oleConn Is Nothing) Then
            ' Opening happens inside the constructor, so a failed open makes New throw and no
            ' object is returned.
            ConnOpen()
            _isNewConn = True
        Else
            _conn = oleConn
            _isNewConn = False
        End If

        '引数でトランザクションを渡されたときの処理
        If (oleTran IsNot Nothing) Then
            ' A borrowed transaction is attached to every command until Commit or RollBack clears
            ' it or BeginTransaction replaces it.
            _oleDbTran = oleTran
        End If

    End Sub
    ''' <summary>
    ''' DB接続
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property Conn() As OleDbConnection
        Get
            Return _conn
        End Get
    End Property
    ''' <summary>
    ''' トランザクション
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Property Transaction() As OleDbTransaction
        Get
            Return _oleDbTran
        End Get
        Set(value As OleDbTransaction)
            _oleDbTran = value
        End Set
    End Property
    ''' <summary>
    ''' トランザクション開始
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub BeginTransaction()
        ' Replaces the stored transaction with a new one on the connection. Every command helper
        ' then enlists in it until Commit or RollBack clears the field.
        _oleDbTran = _conn.BeginTransaction()
    End Sub
    ''' <summary>
    ''' ROLLBACK
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RollBack()
        Try
            ' ロールバック
            If _oleDbTran IsNot Nothing Then
                ' Clearing the field afterwards means later commands run outside any transaction.
                ' A call with no transaction set does nothing.
                _oleDbTran.Rollback()
                _oleDbTran = Nothing
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' COMMIT
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub Commit()
        ' COMMIT
        Try
            ' As in RollBack, the field is cleared after committing, and a call with no
            ' transaction set does nothing.
            If _oleDbTran IsNot Nothing Then
                _oleDbTran.Commit()
                _oleDbTran = Nothing
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' １レコード読む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function Read() As Boolean
        Try
            ' Advances the reader opened by ExecuteReader to its next row and returns False once
            ' past the last row. Called before ExecuteReader, it throws, because the field is
            ' still Nothing.
            Return _oleDbReader.Read()
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' OleDbDataReaderをclose
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ReaderClose()
        Try
            ' Callers run this from Finally, and resetting the field leaves it empty for the next
            ' ExecuteReader.
            _oleDbReader.Close()
            _oleDbReader = Nothing
        Catch ex2 As Exception
            Throw ex2
        End Try
    End Sub


    ''' <summary>
    ''' 取得した一行から項目を取得する
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetField(ByVal i As Integer) As Object

        Try

            ' Reads the column at a zero-based ordinal. DBNull becomes Nothing so that the typed
            ' getters can map nulls to their own defaults.
            Dim vntData As Object = _oleDbReader(i)

            If IsDBNull(vntData) Then
                Return Nothing
            End If
            ' データを返す
            Return vntData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Nothing and non-numeric values give 0. Numeric values go through CInt, which rounds halves
    ''' to even (2.5 gives 2) and throws for values outside the Integer range.
    ''' </summary>
    Protected Function GetIntegerField(ByVal i As Integer) As Integer
        Try

            Dim vntData As Object = GetField(i)

            If vntData Is Nothing Then
                Return 0
            End If

            If IsNumeric(vntData) Then
                Return CInt(vntData)
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 取得した一行から項目を取得する
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetField(ByVal str As String) As Object


        Try
            ' Works like the ordinal overload, but finds the column by name or alias, such as HIT;
            ' an unknown name throws.
            Dim vntData As Object = _oleDbReader(str)

            If IsDBNull(vntData) Then
                Return Nothing
            End If
            ' データを返す
            Return vntData
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 取得した一行から項目を取得する
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetLongField(ByVal str As String) As Long
        ' Uses the same mapping as GetIntegerField, but through CLng, so values beyond the Integer
        ' range survive. A null or non-numeric value gives 0.
        Try
            Dim vntData As Object = GetField(str)

            If vntData Is Nothing Then
                Return 0
            End If

            If IsNumeric(vntData) Then
                Return CLng(vntData)
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 取得した一行から項目を取得する
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetIntegerField(ByVal str As String) As Integer
        Try
            Dim vntData As Object = GetField(str)

            If vntData Is Nothing Then
                Return 0
            End If

            If IsNumeric(vntData) Then
                Return CInt(vntData)
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 取得した一行から文字項目を取得する
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetStringField(ByVal str As String) As String
        ' A null becomes an empty string, never Nothing. Any other value uses its ToString, so
        ' numbers come back as text.
        Try

            Dim vntData As Object = GetField(str)

            If vntData Is Nothing Then
                Return ""
            End If

            Return vntData.ToString
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 取得した一行から日付項目を取得する
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetDateField(ByVal str As String) As Date
        ' Returning Nothing from a Date function gives the default Date value, Date.MinValue. That
        ' is what callers see for a null or non-date column.
        Try

            Dim vntData As Object = GetField(str)

            If vntData Is Nothing Then
                Return Nothing
            End If

            If IsDate(vntData) Then
                Return CDate(vntData)
            End If

            GetDateField = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 取得した一行から日付項目を文字列にして返す
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="strFormat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetStringDateField(ByVal str As String _
                                            , ByVal strFormat As String) As String
        ' Unlike GetStringField, this returns Nothing rather than an empty string for a null or
        ' non-date value. A date is formatted with strFormat, for example yyyy/MM/dd.
        Try

            Dim vntData As Object = GetField(str)

            If vntData Is Nothing Then
                Return Nothing
            End If

            If IsDate(vntData) Then
                Return Format(CDate(vntData), strFormat)
            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' SQL実行し先頭の件数をとる
    ''' </summary>
    ''' <param name="sql">SQL</param>
    ''' <returns>先頭の値</returns>
    ''' <remarks></remarks>
    Protected Function ExecuteScalar(ByVal sql As String) As Integer
        ' Applies CInt to the first column of the first row. No rows gives Nothing and so 0, while
        ' a DB null throws, because CInt cannot convert DBNull.
        Dim iRet As Integer = 0

        Try
            Using cmd As New OleDbCommand
                If _oleDbTran IsNot Nothing Then
                    cmd.Transaction = _oleDbTran
                End If
                cmd.Connection = _conn
                cmd.CommandText = sql
                iRet = CInt(cmd.ExecuteScalar())
            End Using

            Return iRet
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' SQLを実行しデータリーダーを生成する
    ''' </summary>
    ''' <param name="sql">SQL</param>
    ''' <remarks></remarks>
    Protected Sub ExecuteReader(ByVal sql As String)
        Try
            ' Using disposes the command, but the reader it produced stays open in _oleDbReader
            ' and keeps the connection busy until ReaderClose or AllClose.
            Using cmd As New OleDbCommand

                If _oleDbTran IsNot Nothing Then
                    cmd.Transaction = _oleDbTran
                End If

                cmd.Connection = _conn
                cmd.CommandText = sql
                _oleDbReader = cmd.ExecuteReader
            End Using
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' データテーブルにデータを登録
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function AdapterFill(ByVal sql As String) As DataTable
        ' The connection is already open, so Fill leaves it open. On an error the partly filled
        ' table is dropped, and the exception is logged and rethrown.
        Dim dt As New DataTable

        Try
            Using cmd As New OleDbCommand(sql, _conn)
                If _oleDbTran IsNot Nothing Then
                    cmd.Transaction = _oleDbTran
                End If
                Using da As New OleDbDataAdapter(cmd)
                    Try
                        da.Fill(dt)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            End Using

        Catch ex As Exception
            '追加
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' データテーブルにデータを登録
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Sub AdapterFill(ByVal sql As String, ByRef datatable As DataTable)
        ' Fills the caller's table instead of a new one, so rows already in it are kept and the
        ' fetched rows are added to them.
        Try
            Using cmd As New OleDbCommand(sql, _conn)
                If _oleDbTran IsNot Nothing Then
                    cmd.Transaction = _oleDbTran
                End If
                Using da As New OleDbDataAdapter(cmd)
                    Try
                        da.Fill(datatable)
                    Catch ex As Exception
                        Throw ex
                    End Try
                End Using
            End Using

        Catch ex As Exception
            '追加
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' SQLを実行
    ''' </summary>
    ''' <param name="sql">SQL</param>
    ''' <remarks></remarks>
    Protected Sub ExecuteNonQuery(ByVal sql As String)

        ' The affected-row count is discarded, so an UPDATE or DELETE that matches nothing
        ' completes without error.
        Try
            Using cmd As New OleDbCommand()
                cmd.Connection = _conn
                If _oleDbTran IsNot Nothing Then
                    cmd.Transaction = _oleDbTran
                End If
                cmd.CommandText = sql

                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' メンバー接続を開く
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnOpen()

        ' Builds the connection string from the My.Settings.OleDbConnection template. @DataSource@
        ' is replaced by SystemProperty.AppPath joined with SystemDefine.DATASOURCE through
        ' Utils.AddBackslashEndsWith, and @Password@ by the password; the connection is then
        ' opened.
        Dim strDataSource As String
        Dim password As String
        Dim strConn As String = ""
        Try

            strDataSource = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & SystemDefine.DATASOURCE
            password = "<DB_PASSWORD>"

            strConn = My.Settings.OleDbConnection
            strConn = strConn.Replace("@DataSource@", strDataSource)
            strConn = strConn.Replace("@Password@", password)

            _conn = New OleDbConnection
            _conn.ConnectionString = strConn
            _conn.Open()
            Return
        Catch ex2 As Exception
            ' A failed open disposes the half-made connection before logging and rethrowing, so
            ' New fails without keeping it.
            ConnClose()
            Logger.LogWrite(ex2.Message, Logger.MessageType.Err, ex2)
            Throw ex2
        End Try
    End Sub

    ''' <summary>
    ''' すべて閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub AllClose()
        ' Releases the transaction, then the reader, then the adapter, then the connection. The
        ' references are cleared even for a borrowed transaction, which this wrapper then stops
        ' using without ending it.
        Try
            If (_oleDbTran IsNot Nothing) AndAlso _isNewConn Then
                ' Disposing a transaction that was neither committed nor rolled back rolls it
                ' back. One on a connection passed to New is left to the caller.
                _oleDbTran.Dispose()

            End If

            If (_oleDbReader IsNot Nothing) Then
                _oleDbReader.Close()
            End If

            If (_oleDbAdapter IsNot Nothing) Then
                _oleDbAdapter.Dispose()
            End If

            _oleDbTran = Nothing
            _oleDbReader = Nothing
            _oleDbAdapter = Nothing
            ' Runs last, after the transaction and reader are released. A connection passed to New
            ' stays open for the caller.
            If _isNewConn Then ConnClose()
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' メンバー接続を閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnClose()
        ' _conn is set to Nothing at the end, so calling this again does nothing.
        If _conn IsNot Nothing Then

            If _conn.State <> ConnectionState.Closed Then
                _conn.Close()
            End If
            _conn.Dispose()
            _conn = Nothing
        End If
    End Sub


End Class
