''' <summary>
''' Runs each latitude/longitude data operation of DBLatLon on its own short-lived connection. Every
''' method builds a DBLatLon with two Nothing arguments and makes one call, then closes and disposes
''' the object in a Finally block, so no connection outlives the call and nothing is shared between
''' methods. Errors are rethrown to an outer handler. In most methods that handler shows a DBエラー
''' message box and returns a failure value (Nothing, False or 0) instead of throwing, so callers
''' must check results.
''' </summary>
Public Class MstLatLon
    ''' <summary>
    ''' 緯度経度マスタから緯度経度マスタ情報を取得します
    ''' </summary>
    ''' <returns>全件</returns>
    ''' <remarks></remarks>
    Public Function GetLonLatMst() As DataTable
        ' The outer Try also catches failures in the DBLatLon constructor and in DBClose or
        ' Dispose inside the Finally, not only errors from the query itself.
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                ' The Finally runs after GetLatLonMst has produced its table, so the connection
                ' closes only once the result is in hand. On failure the caller gets Nothing
                ' rather than an empty table.
                Return db.GetLatLonMst
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 在庫番号を元に地図情報を取得します
    ''' </summary>
    ''' <param name="stockNumber">取得したい物件の在庫番号</param>
    ''' <returns>存在する場合は地図情報のあるデータを返却、存在しない場合Nothingを返却</returns>
    ''' <remarks></remarks>
    Public Function GetStockLatLonInfo(ByVal stockNumber As Long) As MstLatLonInfo
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                ' A Nothing result can mean either that the stock has no map data or that the
                ' lookup failed. The message box is the only sign of a failure.
                Return db.GetStockLatLonInfo(stockNumber)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Google地図情報として登録されている物件があるかを返す
    ''' </summary>
    ''' <param name="stockNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckStockPublicGoogleMap(ByVal stockNumber As Long) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.CheckStockPublicGoogleMap(stockNumber)
            Catch ex As Exception
                ' Unlike the other methods, a failing check is swallowed here and reported as
                ' False with no message, so "not registered" and "query failed" look the same to
                ' the caller. The outer message box appears only if opening or closing the
                ' connection fails.
                Return False
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 地図情報を追加します
    ''' </summary>
    ''' <param name="info">緯度、経度情報</param>
    ''' <returns>追加に成功した場合緯度経度ID、失敗した場合０を返す</returns>
    ''' <remarks></remarks>
    Public Function AddLatLon(ByVal info As MstLatLonInfo) As Long
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.AddLatLon(info)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returning Nothing from a Long function yields 0, so a failure gives the caller 0,
            ' the value the summary names for a failed insert.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 物件に地理情報を追加します
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddStockLatLon(ByVal info As MstLatLonInfo) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.AddStockLatLon(info)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 地図情報を更新します
    ''' </summary>
    ''' <param name="info">更新したい情報</param>
    ''' <returns>更新に成功した場合True、失敗した場合Falseを返却</returns>
    ''' <remarks></remarks>
    Public Function UpdateLatLon(ByVal info As MstLatLonInfo) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.UpdateLatLon(info)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 物件地理情報の更新を行う
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateStockLatLon(ByVal info As MstLatLonInfo) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.UpdateStockLatLon(info)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 物件地理情報を更新する
    ''' </summary>
    ''' <param name="info"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdatePublicMember(ByVal info As MstLatLonInfo) As MstLatLonInfo
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.UpdatePublicMember(info)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            ' No message box here: any failure, including a rethrown one, silently gives Nothing,
            ' so callers must treat Nothing as failure.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 地図情報を物理削除します
    ''' </summary>
    ''' <param name="id">緯度経度ID</param>
    ''' <returns>削除成功した場合True、失敗した場合Falseを返す</returns>
    ''' <remarks></remarks>
    Public Function DeleteLatLon(ByVal id As Long) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                ' Takes the record ID (LatLonID), whereas DeleteStockLatLon below takes a stock
                ' number.
                Return db.DeleteLatLon(id)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 物件に紐づく地図情報を削除します
    ''' </summary>
    ''' <param name="stockNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteStockLatLon(ByVal stockNumber As Long) As Boolean
        Try
            Dim db As New DBLatLon(Nothing, Nothing)
            Try
                Return db.DeleteStockLatLon(stockNumber)
            Catch ex As Exception
                Throw ex
            Finally
                db.DBClose()
                db.Dispose()
                db = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DBエラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
