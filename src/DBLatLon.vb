''' <summary>
''' Reads and writes rows of 緯度経度マスタ through the connection, transaction and single reader that
''' DBWrapper keeps. Rows are keyed either by their own ID or by a listing's 物件ID. Reads follow
''' ExecuteReader, Read and the field getters, with ReaderClose in Finally. Writes run
''' ExecuteNonQuery between BeginTransaction and Commit, and call RollBack on an exception. The
''' 物件ID-based writes also call UpdateStockEditDate inside the same transaction, so the row change
''' and the listing's 編集日 stamp commit or roll back together. Each public method catches exceptions
''' from its statements and returns Nothing, False or 0 instead.
''' </summary>
Public Class DBLatLon
    Inherits DBWrapper

    ''' <summary>
    ''' Both arguments go straight to DBWrapper. With no connection, the wrapper opens one of its
    ''' own and later closes it. A passed transaction is attached to the statements run here while
    ''' it stays set.
    ''' </summary>
    Public Sub New(Optional conn As System.Data.OleDb.OleDbConnection = Nothing, _
                     Optional tran As System.Data.OleDb.OleDbTransaction = Nothing)
        MyBase.New(conn, tran)
    End Sub

    ''' <summary>
    ''' A connection passed to New, and the caller's transaction on it, are left open for the caller.
    ''' </summary>
    Public Sub DBClose()
        MyBase.AllClose()
    End Sub
#Region "緯度経度"
    ''' <summary>
    ''' Returns the rows whose 物件ID is 0 as a DataTable. AdapterFill logs and rethrows on failure,
    ''' and that becomes Nothing here, so callers must tell Nothing (error) apart from an empty
    ''' table (no rows).
    ''' </summary>
    Public Function GetLatLonMst() As DataTable
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("SELECT")
        strSql.AppendLine("  ID, ")
        strSql.AppendLine("  物件ID, ")
        strSql.AppendLine("  緯度, ")
        strSql.AppendLine("  経度, ")
        strSql.AppendLine("  GoogleMap公開, ")
        strSql.AppendLine("  名称, ")
        strSql.AppendLine("  コメント, ")
        strSql.AppendLine("  分類ID ")
        strSql.AppendLine("FROM")
        strSql.AppendLine("  緯度経度マスタ ")
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  物件ID = 0")
        Try
            '地域マスタを返す
            Return AdapterFill(strSql.ToString)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 緯度経度情報の取得
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLatLonInfo(id As Long) As MstLatLonInfo
        ' The object is created before the query, so an ID that matches no row yields an
        ' MstLatLonInfo with default values rather than Nothing. Only an exception gives Nothing.
        Dim info As New MstLatLonInfo
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("SELECT")
        strSql.AppendLine("  ID, ")
        strSql.AppendLine("  物件ID, ")
        strSql.AppendLine("  緯度, ")
        strSql.AppendLine("  経度, ")
        strSql.AppendLine("  GoogleMap公開, ")
        strSql.AppendLine("  名称, ")
        strSql.AppendLine("  コメント, ")
        strSql.AppendLine("  分類ID ")
        strSql.AppendLine("FROM")
        strSql.AppendLine("  緯度経度マスタ ")
        strSql.AppendLine("WHERE")
        ' id is a Long, so concatenating it into the WHERE clause always produces a plain number;
        ' for example, 15 gives "ID =15".
        strSql.AppendLine("  ID =" & id)
        Try
            ExecuteReader(strSql.ToString)
            ' Only the first row is read, and the reader is closed in Finally on every path,
            ' including the early Return.
            If (Read()) Then
                info.LatLonID = GetLongField("ID")
                info.StockNumber = GetLongField("物件ID")
                ' 緯度, 経度 and GoogleMap公開 go through the untyped GetField, so a DB null reaches
                ' these properties as Nothing. The Long and String getters turn a null into 0 or
                ' an empty string instead.
                info.Latitude = GetField("緯度")
                info.Longitude = GetField("経度")
                info.IsGoogleMap = GetField("GoogleMap公開")
                info.LocalInfoName = GetStringField("名称")
                info.Comment = GetStringField("コメント")
                info.GroupID = GetLongField("分類ID")
            End If
            Return info
        Catch ex As Exception
            Return Nothing
        Finally
            ReaderClose()
        End Try
    End Function

    ''' <summary>
    ''' 物件の緯度経度情報の取得
    ''' </summary>
    ''' <param name="stockNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetStockLatLonInfo(ByVal stockNumber As Long) As MstLatLonInfo
        ' Has the same shape as GetLatLonInfo, but selects by 物件ID and also reads 会員公開. If a
        ' listing has several rows, only the first one returned is used. A listing with no row
        ' gives a default MstLatLonInfo, not Nothing.
        Dim info As New MstLatLonInfo
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("SELECT")
        strSql.AppendLine("  ID, ")
        strSql.AppendLine("  物件ID, ")
        strSql.AppendLine("  緯度, ")
        strSql.AppendLine("  経度, ")
        strSql.AppendLine("  GoogleMap公開, ")
        strSql.AppendLine("  名称, ")
        strSql.AppendLine("  コメント, ")
        strSql.AppendLine("  分類ID, ")
        strSql.AppendLine("  会員公開")
        strSql.AppendLine("FROM")
        strSql.AppendLine("  緯度経度マスタ ")
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  物件ID =" & stockNumber)
        Try
            ExecuteReader(strSql.ToString)
            If (Read()) Then
                info.LatLonID = GetLongField("ID")
                info.StockNumber = GetLongField("物件ID")
                info.Latitude = GetField("緯度")
                info.Longitude = GetField("経度")
                info.IsGoogleMap = GetField("GoogleMap公開")
                info.LocalInfoName = GetStringField("名称")
                info.Comment = GetStringField("コメント")
                info.GroupID = GetLongField("分類ID")
                info.IsPublicMember = GetField("会員公開")
            End If
            Return info
        Catch ex As Exception
            Return Nothing
        Finally
            ReaderClose()
        End Try
    End Function

    ''' <summary>
    ''' True means the listing's row has GoogleMap公開 on. No row, a null flag or an error gives False.
    ''' </summary>
    Public Function CheckStockPublicGoogleMap(ByVal stockNumber As Long) As Boolean
        ' Only the first matching row is considered, and it is read through the alias HIT.
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("SELECT")
        strSql.AppendLine("  GoogleMap公開 AS HIT")
        strSql.AppendLine("FROM")
        strSql.AppendLine("  緯度経度マスタ ")
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  物件ID =" & stockNumber)
        Try
            ExecuteReader(strSql.ToString)
            If (Read()) Then
                Return CBool(GetField("HIT"))
            End If
            Return False
        Catch ex As Exception
            Return False
        Finally
            ReaderClose()
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row and returns its new ID, or 0 after a rollback. Values are concatenated into
    ''' the SQL text, and each single quote in text is doubled, so the comment it's ok is sent as
    ''' 'it''s ok'.
    ''' </summary>
    Public Function AddLatLon(info As MstLatLonInfo) As Long
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("INSERT ")
        strSql.AppendLine("INTO 緯度経度マスタ( ")
        strSql.AppendLine("  物件ID, ")
        strSql.AppendLine("  緯度, ")
        strSql.AppendLine("  経度, ")
        strSql.AppendLine("  GoogleMap公開, ")
        strSql.AppendLine("  名称, ")
        strSql.AppendLine("  コメント, ")
        strSql.AppendLine("  分類ID")
        strSql.AppendLine(") ")
        strSql.AppendLine("VALUES ( ")
        strSql.AppendLine("  " & info.StockNumber & ", ")
        strSql.AppendLine("  " & info.Latitude & ", ")
        strSql.AppendLine("  " & info.Longitude & ", ")
        strSql.AppendLine("  " & info.IsGoogleMap & ", ")
        strSql.AppendLine("  '" & Replace(info.LocalInfoName, "'", "''") & "', ")
        strSql.AppendLine("  '" & Replace(info.Comment, "'", "''") & "', ")
        strSql.AppendLine("  " & info.GroupID & "")
        strSql.AppendLine(")")
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            ' @@Identity is read on the same connection and in the same transaction, right after
            ' the INSERT and before any other insert, so it yields the ID this INSERT created.
            ' GetIdentity gives 0 when it cannot read one.
            Dim latlonid As Long = GetIdentity()
            ' Under VB's = operator, a Nothing name also equals String.Empty. An unnamed row gets
            ' a default name built from its ID; for example, ID 42 becomes 地域情報42. If the ID read
            ' is 0, the rename is skipped and the row keeps its empty name.
            If info.LocalInfoName = String.Empty AndAlso latlonid <> 0 Then
                Dim str As String = "地域情報" & CStr(latlonid)
                ExecuteNonQuery("UPDATE 緯度経度マスタ SET 名称 = '" & str & "' WHERE ID =" & CStr(latlonid))
            End If
            ' A single Commit covers both the insert and the rename.
            Commit()
            Return latlonid
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inserts a listing's row, including 会員公開, and reports only success or failure, not the new
    ''' ID.
    ''' </summary>
    Public Function AddStockLatLon(info As MstLatLonInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("INSERT ")
        strSql.AppendLine("INTO 緯度経度マスタ( ")
        strSql.AppendLine("  物件ID, ")
        strSql.AppendLine("  緯度, ")
        strSql.AppendLine("  経度, ")
        strSql.AppendLine("  GoogleMap公開, ")
        strSql.AppendLine("  名称, ")
        strSql.AppendLine("  コメント, ")
        strSql.AppendLine("  分類ID, ")
        strSql.AppendLine("  会員公開")
        strSql.AppendLine(") ")
        strSql.AppendLine("VALUES ( ")
        strSql.AppendLine("  " & info.StockNumber & ", ")
        strSql.AppendLine("  " & info.Latitude & ", ")
        strSql.AppendLine("  " & info.Longitude & ", ")
        strSql.AppendLine("  " & info.IsGoogleMap & ", ")
        strSql.AppendLine("  '" & Replace(info.LocalInfoName, "'", "''") & "', ")
        strSql.AppendLine("  '" & Replace(info.Comment, "'", "''") & "', ")
        strSql.AppendLine("  " & info.GroupID & ", ")
        strSql.AppendLine("  " & info.IsPublicMember & "")
        strSql.AppendLine(")")
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            '編集日の更新
            UpdateStockEditDate(info.StockNumber)
            ' Reaching Commit means both the insert and the 編集日 stamp succeeded.
            ' UpdateStockEditDate rethrows its errors, which sends control to RollBack and undoes
            ' the insert as well.
            Commit()
            Return True
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Rewrites every column except 会員公開 on the row matched by LatLonID, including 物件ID, so the row
    ''' can be given another listing; no 編集日 is touched. An ID that matches nothing still returns
    ''' True, because a zero-row UPDATE is not an error.
    ''' </summary>
    Public Function UpdateLatLon(info As MstLatLonInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("UPDATE 緯度経度マスタ ")
        strSql.AppendLine("SET")
        strSql.AppendLine("  物件ID = " & info.StockNumber & ", ")
        strSql.AppendLine("  緯度 = " & info.Latitude & ", ")
        strSql.AppendLine("  経度 = " & info.Longitude & ", ")
        strSql.AppendLine("  GoogleMap公開 = " & info.IsGoogleMap & ", ")
        strSql.AppendLine("  名称 = '" & Replace(info.LocalInfoName, "'", "''") & "', ")
        strSql.AppendLine("  コメント = '" & Replace(info.Comment, "'", "''") & "', ")
        strSql.AppendLine("  分類ID = " & info.GroupID & "")
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  ID = " & info.LatLonID & "")
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            Commit()
            Return True
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changes only 緯度, 経度 and 会員公開, on every row of the listing, then stamps the listing's 編集日 in
    ''' the same transaction. Other members of info are ignored.
    ''' </summary>
    Public Function UpdateStockLatLon(info As MstLatLonInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("UPDATE 緯度経度マスタ ")
        strSql.AppendLine("SET")
        strSql.AppendLine("  緯度 = " & info.Latitude & ", ")
        strSql.AppendLine("  経度 = " & info.Longitude & ", ")
        strSql.AppendLine("  会員公開 =" & info.IsPublicMember)
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  物件ID = " & info.StockNumber & "")
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            '編集日の更新
            UpdateStockEditDate(info.StockNumber)
            Commit()
            Return True
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 物件の公開Flagの更新
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdatePublicMember(info As MstLatLonInfo) As MstLatLonInfo
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("UPDATE 緯度経度マスタ ")
        strSql.AppendLine("SET")
        strSql.AppendLine("  会員公開 =" & info.IsPublicMember)
        strSql.AppendLine("WHERE")
        strSql.AppendLine("  物件ID = " & info.StockNumber & "")
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            ' The row is read back before Commit, on the same connection and transaction, so it
            ' already shows the new 会員公開. GetStockLatLonInfo catches its own errors, so a failed
            ' read-back still commits the update but returns Nothing.
            Dim retInfo As MstLatLonInfo = GetStockLatLonInfo(info.StockNumber)
            Commit()
            Return retInfo
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 緯度経度情報の削除
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteLatLon(id As Long) As Boolean
        ' Deletes by the row's own ID and leaves every listing's 編集日 alone. An ID that matches
        ' nothing still returns True.
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("DELETE FROM 緯度経度マスタ WHERE ID =" & id)
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            Commit()
            Return True
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes all rows of the listing and stamps its 編集日 in the same transaction. If the stamp
    ''' fails, the deletion is rolled back too.
    ''' </summary>
    Public Function DeleteStockLatLon(stockNumber As Long) As Boolean
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("DELETE FROM 緯度経度マスタ WHERE 物件ID =" & stockNumber)
        Try
            BeginTransaction()
            ExecuteNonQuery(strSql.ToString)
            UpdateStockEditDate(stockNumber)
            Commit()
            Return True
        Catch ex As Exception
            ' 失敗したので元に戻す
            RollBack()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the last identity value generated on this wrapper's connection, as an Integer. No
    ''' row, a null, a non-numeric value or any error gives 0. Callers must read it right after
    ''' their INSERT, before another insert on the connection changes the value.
    ''' </summary>
    Public Function GetIdentity() As Integer
        Dim iRet As Integer = 0
        Dim strSql As String = "SELECT @@Identity"
        Try
            ExecuteReader(strSql)
            If Read() Then
                iRet = GetIntegerField(0)
            End If
            Return iRet
        Catch ex As Exception
            Return 0
        Finally
            ReaderClose()
        End Try
    End Function

    ''' <summary>
    ''' Stamps the current time as 編集日, formatted as text yyyy/MM/dd HH:mm:ss, on the listing in
    ''' T_取扱物件 when the SELECT finds it there. It either returns True or throws, and errors are
    ''' rethrown so the caller's transaction rolls back.
    ''' </summary>
    Private Function UpdateStockEditDate(id As Long) As Boolean
        Dim strSql As New System.Text.StringBuilder
        strSql.AppendLine("SELECT 物件番号 FROM T_取扱物件 WHERE 物件番号 =" & id)
        Try
            ExecuteReader(strSql.ToString)
            If (Read()) Then
                '物件マスタに更新をかけ物件編集日を更新する 
                ExecuteNonQuery("UPDATE T_取扱物件 SET 編集日 = '" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "' WHERE 物件番号 = " & id)
            Else
                ' When the number is not in T_取扱物件, T_不要物件 is updated instead. A number found in
                ' neither table still returns True, because this UPDATE simply matches no row.
                ExecuteNonQuery("UPDATE T_不要物件 SET 編集日 = '" & Format(Now(), "yyyy/MM/dd HH:mm:ss") & "' WHERE 物件番号 = " & id)
            End If
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ReaderClose()
        End Try
    End Function
#End Region

End Class
