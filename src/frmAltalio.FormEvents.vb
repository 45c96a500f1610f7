' Runs the map form's lifecycle and the panel that publishes a stock's position. On load it builds
' the coordinate boxes, loads any registered latitude/longitude for the stock given on the command
' line and draws its icon, then searches the address passed in. The publish, unpublish, fetch and
' change buttons share the lat/lon text boxes, the custom-object list and the IsPublicGoogleMap
' flag, and each calls ControlGoogleMapUI when that flag changes. Fetch only fills the boxes from
' the Hit point; change is what stores them. On closing, map settings, window position and a
' status file are saved in that order.
Imports System.IO
Imports System.Text

Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

#Region " コントロール "
#End Region

#Region " 派生クラス定義 "
'緯度経度の登録

#End Region

#Region "列挙型定義"
    Private Enum IconType
        Pin
        GoogleMap
        LocalInfo
        PolyLine
    End Enum

    ''' <summary>
    ''' Drawing modes for the map; load ends by selecting None through SetMapMode.
    ''' </summary>
    Private Enum DrawMode
        None
        Rectangle
        PolyLine
        Custom
        Route
    End Enum

    Private Enum RectangleState
        None
        Create
        Move
        Resize
    End Enum

#End Region

#Region " デリゲート "
    ''' <summary>
    ''' Delegate shape for a callback that receives a Mamt.ResultsAnaly result.
    ''' </summary>
    Private Delegate Sub DeAddress(ByVal result As Mamt.ResultsAnaly)
#End Region

#Region " フォームイベント "
    Private Sub frmAltalio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sleeps the UI thread for 100 ms before any work; the ThreadControl messages below report
        ' each loading stage until Shown ends that thread.
        System.Threading.Thread.Sleep(100)
        ThreadControl.WriteMessage("ロード開始")
        ' Layout is suspended for the whole load and resumed with a layout pass at the end, so the
        ' many control changes below are laid out once.
        Me.SuspendLayout()

        ' Map rotation is bound to a left-button drag with the Back key as modifier.
        altalioMap.MapRotateButton = MouseButtons.Left
        altalioMap.MapRotateModifier = Keys.Back

        ' Undo and redo start disabled because nothing has been done yet.
        Me.tsbUndo.Enabled = False
        Me.tsbRedo.Enabled = False

        'フォーム右側を非表示にする
        SplitContainer5.Panel2Collapsed = True
        ShowOptionToolStrip(Nothing)

        'IME制御で、ひらがな＆全角モードに自動で切り替わるように制御する
        Me.tstShowString.TextBox.ImeMode = Windows.Forms.ImeMode.Hiragana
        Me.tstFindAddress.TextBox.ImeMode = Windows.Forms.ImeMode.Hiragana
        ' Mono sizes these boxes by their text: their designer widths are kept as minimums.
        Me.tstShowString.TextBox.MinimumSize = New Size(Me.tstShowString.Width, 0)
        Me.tstFindAddress.TextBox.MinimumSize = New Size(Me.tstFindAddress.Width, 0)
        ' Mono draws a drop-down row only when a whole line fits it, and sizes rows by Latin text:
        ' the rows are made as high as the tallest of the list's texts.
        For Each row As DataRow In CreateShowStringDt().Rows
            ' ItemHeight only grows: each text is measured with the combo's font and the largest
            ' height seen, starting from the current value, is kept.
            Me.tscShowString.ComboBox.ItemHeight = Math.Max(Me.tscShowString.ComboBox.ItemHeight, TextRenderer.MeasureText(CStr(row("Text")), Me.tscShowString.Font).Height)
        Next

        '地図設定
        ThreadControl.WriteMessage("地図パラメータを取得中")
        Me.GetMapConfig()
        ThreadControl.WriteMessage("地図パラメータの取得完了")

        '座位用のToolStripUnitパレットコントロール
        Me.AddToolStripUtilityTextBox(Me._utxtX, Me.tslX)
        Me.AddToolStripUtilityTextBox(Me._utxtY, Me.tslY)
        Me.AddToolStripUtilityTextBox(Me._utxtWidth, Me.tslWidth)
        Me.AddToolStripUtilityTextBox(Me._utxtHeight, Me.tslHeight)

        Me.AddToolStripUtilityTextBox(Me._utxtLat, Me.tslLat)
        Me.AddToolStripUtilityTextBox(Me._utxtLon, Me.tslLon)
        Me.AddToolStripUtilityTextBox(Me._utxtScale, Me.tslScale)

        Dim address As String

        ' Looks up the registration for the command-line stock number; a returned StockNumber of
        ' zero is treated as no registration.
        Dim latLonInfo As MstLatLonInfo = _
            Me._mstLatLon.GetStockLatLonInfo(CommandLineControl.cmbInfo.StockNumber)
        '緯度経度情報がある場合
        If latLonInfo.StockNumber <> 0 Then
            ThreadControl.WriteMessage("緯度経度の登録情報を取得中")

            ' A registration counts as published: the flag drives ControlGoogleMapUI below and the
            ' status file written on close.
            Me.IsPublicGoogleMap = True
            Me.txtGoogleMapLat.Text = latLonInfo.Latitude.ToString
            Me.txtGoogleMapLon.Text = latLonInfo.Longitude.ToString
            Me.chkPublicMember.Checked = latLonInfo.IsPublicMember
            Logger.LogWrite("緯度：" & Me.txtGoogleMapLat.Text & "経度：" & Me.txtGoogleMapLon.Text, Logger.MessageType.Debug)

            ' The stored text is converted back into a map point by ConvertMillisecond and drawn
            ' as the Google map icon.
            Dim locationLL As MpgCommon.PointLL = _
                Me.ConvertMillisecond(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text)

            Me.CreateGoogleMapIcon(locationLL)
            ThreadControl.WriteMessage("緯度経度情報の取得完了")
        Else
            Me.IsPublicGoogleMap = False
        End If

        '登録情報によってUIの変更
        Me.ControlGoogleMapUI(Me.IsPublicGoogleMap)

        '住所を取得
        address = Me.GetAddress()
        ' Only a non-empty address sets _isFormInit, shows the address in the status bar and
        ' starts an address search.
        If address <> String.Empty Then
            Me._isFormInit = True
            Me.statusAddress.Text = address
            'パラメータの住所で地番検索
            Me.FindAddress(address)
        End If

        '地図拡大率を取得
        Me.GetMapScale()

        '通常モードに設定
        Me.SetMapMode(DrawMode.None)

        Me.ResumeLayout(True)
    End Sub


    Private Sub frmAltalio_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Restores the saved window position; WriteWindowPosition stores it again on closing.
        WindowPosition.ReadWindowPosition(Me)
        'スプラッシュフォームを閉じる
        ThreadControl.EndThread()
    End Sub

    Private Sub frmAltalio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Save order is map settings, window position, then the stock status file; both save
        ' methods here catch and log their own errors, so a failure in one does not stop the
        ' others or the close.
        Me.SetMapConfig()
        WindowPosition.WriteWindowPosition(Me)
        Me.CreateStockParameterFile()
    End Sub

#End Region

#Region " 設定保存 "

    ''' <summary>
    ''' 地図設定を保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetMapConfig()
        ' Any exception is only logged; when a step before WriteXML throws, the file is not
        ' written.
        Try
            '画面中心の緯度経度
            Dim centerLL As MpgCommon.PointLL = Me.altalioMap.GetMapCenter()
            Dim lat As String = String.Empty
            Dim lon As String = String.Empty
            ' The map center is saved as WGS84 text produced by DisplayLatLon.
            Me.DisplayLatLon(centerLL, Datum.WGS84, lat, lon)
            XMLMapConfig.AddFields("Latitude", lat)
            XMLMapConfig.AddFields("Longitude", lon)
            XMLMapConfig.AddFields("Scale", Me.altalioMap.MapScale.ToString)
            XMLMapConfig.AddFields("Palette", Me.tscPaletteStyle.SelectedIndex.ToString)
            ' Check states are saved as 1 or 0; IIf returns Object, and ToString gives "1" or "0".
            XMLMapConfig.AddFields("Centermark", IIf(Me.tsmiCenterMark.Checked, 1, 0).ToString)
            XMLMapConfig.AddFields("BookmarkIcon", IIf(Me.tsmiBookmarkIcon.Checked, 1, 0).ToString)
            XMLMapConfig.AddFields("GooglemapIcon", IIf(Me.tsmiGoogleMapIcon.Checked, 1, 0).ToString)
            XMLMapConfig.AddFields("Sidebar", IIf(Me.tsmiSidebar.Checked, 1, 0).ToString)
            XMLMapConfig.AddFields("SelectTabpage", Me.tabSidebar.SelectedIndex.ToString)

            '表示文字列
            If CommandLineControl.cmbInfo.IsUseStockCode Then
                ' With stock codes in use the index is saved as is; otherwise indices from 1 up
                ' are saved one higher, so 1 becomes 2 and 2 becomes 3, while 0 and -1 (no
                ' selection) stay unchanged, and a saved 1 only comes from stock-code mode.
                XMLMapConfig.AddFields("ShowTextIndex", Me.tscShowString.SelectedIndex.ToString)
            ElseIf Me.tscShowString.SelectedIndex >= 1 Then
                XMLMapConfig.AddFields("ShowTextIndex", (Me.tscShowString.SelectedIndex + 1).ToString)
            Else
                XMLMapConfig.AddFields("ShowTextIndex", Me.tscShowString.SelectedIndex.ToString)
            End If

            ' The free word comes from the _freeword field, not from a text box.
            XMLMapConfig.AddFields("FreeWord", Me._freeword)
            XMLMapConfig.AddFields("GoogleMapText", Me.txtGoogleMapText.Text)
            XMLMapConfig.AddFields("ReservedScale", Me._utxtScale.Text)

            'ブックマークの文字位置
            For Each bookmarkItem As ToolStripMenuItem In Me.tsmiBookmarkTextAlign.DropDownItems
                ' Only a checked entry writes a value, coded right 1, left 2, top 3, bottom 4; the
                ' Google map and distance menus below use the same codes, and when no entry is
                ' checked the key is not added here.
                If bookmarkItem.Checked Then
                    Select Case True
                        Case bookmarkItem Is Me.tsmiBookmarkTextAlignRight
                            XMLMapConfig.AddFields("BookmarkTextAlign", "1")
                        Case bookmarkItem Is Me.tsmiBookmarkTextAlignLeft
                            XMLMapConfig.AddFields("BookmarkTextAlign", "2")
                        Case bookmarkItem Is Me.tsmiBookmarkTextAlignTop
                            XMLMapConfig.AddFields("BookmarkTextAlign", "3")
                        Case bookmarkItem Is Me.tsmiBookmarkTextAlignBottom
                            XMLMapConfig.AddFields("BookmarkTextAlign", "4")
                    End Select
                End If
            Next

            'Google map の文字位置
            For Each googleMapItem As ToolStripMenuItem In Me.tsmiGoogleMapTextAlign.DropDownItems
                If googleMapItem.Checked Then
                    Select Case True
                        Case googleMapItem Is Me.tsmiGoogleMapTextAlignRight
                            XMLMapConfig.AddFields("GooglemapTextAlign", "1")
                        Case googleMapItem Is Me.tsmiGoogleMapTextAlignLeft
                            XMLMapConfig.AddFields("GooglemapTextAlign", "2")
                        Case googleMapItem Is Me.tsmiGoogleMapTextAlignTop
                            XMLMapConfig.AddFields("GooglemapTextAlign", "3")
                        Case googleMapItem Is Me.tsmiGoogleMapTextAlignBottom
                            XMLMapConfig.AddFields("GooglemapTextAlign", "4")
                    End Select
                End If
            Next

            '距離計測の文字位置
            For Each distanceItem As ToolStripMenuItem In Me.tsmiDistanceTextAlign.DropDownItems
                If distanceItem.Checked Then
                    Select Case True
                        Case distanceItem Is Me.tsmiDistanceTextAlignRight
                            XMLMapConfig.AddFields("MeasureTextAlign", "1")
                        Case distanceItem Is Me.tsmiDistanceTextAlignLeft
                            XMLMapConfig.AddFields("MeasureTextAlign", "2")
                        Case distanceItem Is Me.tsmiDistanceTextAlignTop
                            XMLMapConfig.AddFields("MeasureTextAlign", "3")
                        Case distanceItem Is Me.tsmiDistanceTextAlignBottom
                            XMLMapConfig.AddFields("MeasureTextAlign", "4")
                    End Select
                End If
            Next

            ' All fields are collected first and written to the map config path in one call.
            XMLMapConfig.WriteXML(SystemProperty.MapConfigPath)
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

    ''' <summary>
    ''' 物件パラメータファイルの作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateStockParameterFile()
        Dim filePath As String
        ' Status 0 means not published and no file is written; 1 means published, 2 published with
        ' the member flag set.
        Dim status As Integer = 0

        ' The file sits in the application folder and is named from UniqueName followed directly
        ' by StockNumber, so name "A" and stock 12 give A12.txt.
        filePath = Utils.AddBackslashEndsWith(SystemProperty.AppPath, "\") & _
            CommandLineControl.cmbInfo.UniqueName & CommandLineControl.cmbInfo.StockNumber & ".txt"

        Try
            '公開中の場合
            If Me.IsPublicGoogleMap Then
                Dim latLonInfo As New MstLatLonInfo
                latLonInfo.StockNumber = CommandLineControl.cmbInfo.StockNumber
                latLonInfo.IsPublicMember = Me.chkPublicMember.Checked
                ' The status is taken from the member flag that UpdatePublicMember returns, not
                ' from the check box, so the file reflects the stored value.
                Dim resultInfo As MstLatLonInfo = Me._mstLatLon.UpdatePublicMember(latLonInfo)
                If resultInfo.IsPublicMember Then
                    status = 2
                Else
                    status = 1
                End If
            End If

            If status > 0 Then
                ' Overwrites any earlier file (append is False) in code page 932 (Shift_JIS) and
                ' writes the single digit 1 or 2.
                Using writer As New StreamWriter(filePath, False, Encoding.GetEncoding(932))
                    writer.Write(status)
                    writer.Close()
                End Using
            End If
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try
    End Sub

#End Region

#Region " Google領域:イベント"

    ''' <summary>
    ''' Registers the shown lat/lon as the stock's published position; CheckLatLon rejects empty,
    ''' zero or unconvertible text before anything is stored.
    ''' </summary>
    Private Sub btnPublicGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublicGoogleMap.Click
        '緯度経度が取得できた場合
        If Me.CheckLatLon(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text) Then
            Dim latLonInfo As New MstLatLonInfo
            latLonInfo.StockNumber = CommandLineControl.cmbInfo.StockNumber
            latLonInfo.Latitude = Me.txtGoogleMapLat.Text
            latLonInfo.Longitude = Me.txtGoogleMapLon.Text
            ' A new registration is flagged as a Google map point with an empty local-info name
            ' and comment and group 0.
            latLonInfo.IsGoogleMap = True
            latLonInfo.LocalInfoName = ""
            latLonInfo.Comment = ""
            latLonInfo.GroupID = 0

            latLonInfo.IsPublicMember = Me.chkPublicMember.Checked
            ' The icon, flag and UI change only after AddStockLatLon reports success; on failure
            ' the screen stays as it was.
            If Me._mstLatLon.AddStockLatLon(latLonInfo) Then
                Dim locationLL As MpgCommon.PointLL = _
                   Me.ConvertMillisecond(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text)

                Me.CreateGoogleMapIcon(locationLL)
                Me.IsPublicGoogleMap = True
                Me.ControlGoogleMapUI(Me.IsPublicGoogleMap)
            Else
                Windows.Forms.MessageBox.Show("データの登録が失敗しました。", "エラー", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            Windows.Forms.MessageBox.Show("ポイントが選択されていません。" & vbCrLf & _
                                        "公開したいポイントをクリックしてください。", _
                                        "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Asks before removing the registration, with Cancel as the default button, then takes the
    ''' GoogleMap object off the map and puts the Hit point's coordinates back into the boxes.
    ''' </summary>
    Private Sub btnPrivateGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrivateGoogleMap.Click
        If Windows.Forms.MessageBox.Show("緯度経度の登録情報を削除にしますか？", _
                                         "確認", MessageBoxButtons.OKCancel, _
                                         MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
            If Me._mstLatLon.DeleteStockLatLon(CommandLineControl.cmbInfo.StockNumber) Then
                '銘柄を削除(Custom)
                For i As Integer = 0 To Me._customList.Count - 1
                    ' Only the first GoogleMap object is removed; Exit For is needed because the
                    ' loop bound was fixed before RemoveAt, so going on would index past the
                    ' shortened list. The map data is re-sent only when such an object was found.
                    If CType(Me._customList(i), MpgCustom.BaseObject).ID = "GoogleMap" Then
                        '登録地点の削除
                        Me._customList.RemoveAt(i)
                        '銘柄を登録(Custom)
                        Me.altalioMap.SetCustomData(Me._customList, False)
                        Exit For
                    End If
                Next

                '現在位置の変更
                For i As Integer = 0 To Me._customList.Count - 1
                    'ヒットテストポイント位置にセット
                    If CType(Me._customList(i), MpgCustom.BaseObject).ID = "Hit" Then
                        ' The boxes get the Hit point as WGS84 text rather than the deleted
                        ' position; with no Hit object they keep their values.
                        Dim pointLL As MpgCommon.PointLL = DirectCast(Me._customList(i), MpgCustom.TextObject).Point
                        Dim lat As String = String.Empty
                        Dim lon As String = String.Empty
                        Me.DisplayLatLon(pointLL, Datum.WGS84, lat, lon)
                        Me.txtGoogleMapLat.Text = lat
                        Me.txtGoogleMapLon.Text = lon
                        Exit For
                    End If
                Next

                ' Focus returns to the map once the UI shows the unpublished state.
                Me.IsPublicGoogleMap = False
                Me.ControlGoogleMapUI(Me.IsPublicGoogleMap)
                Me.altalioMap.Focus()
            Else
                Windows.Forms.MessageBox.Show("データの削除が失敗しました。", "エラー", _
                          MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 「追加」ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMoveGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveGoogleMap.Click

        '緯度経度が取得できた場合
        If Me.CheckLatLon(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text) Then
            '画面中心を移動
            Dim locationLL As MpgCommon.PointLL = _
                Me.ConvertMillisecond(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text)

            'Google緯度経度移動
            Me.MoveMap(locationLL, True)

            '現在位置にヒットテスト
            Me.CreateHitPoint(locationLL, False)
        End If
    End Sub

    ''' <summary>
    ''' 「取得」ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHitTestGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHitTestGoogleMap.Click

        ' Fetching only copies coordinates: the confirmation tells the user to press the change
        ' button afterwards, which is what stores them.
        If Windows.Forms.MessageBox.Show("マウスクリックしたポイント位置の緯度、経度を取得します。" & vbCrLf & _
                                         "取得後は、「変更」ボタンをクリックしてポイントを確定してください。", _
                                         "確認", MessageBoxButtons.OKCancel, _
                                         MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

            ' pointLL stays Nothing when no Hit object exists, and the boxes are then left as they
            ' were.
            Dim pointLL As MpgCommon.PointLL = Nothing
            'Google緯度経度移動
            For Each baseObject As MpgCustom.BaseObject In _customList
                ' The first object with ID Hit is read as a TextObject and its point is written
                ' into the lat/lon boxes as WGS84.
                If baseObject.ID = "Hit" Then
                    'ヒットテストポイント位置にセット
                    pointLL = DirectCast(baseObject, MpgCustom.TextObject).Point
                    Me.DisplayLatLon(pointLL, Datum.WGS84, Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' 緯度経度の変更ボタン、クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnChangeGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeGoogleMap.Click

        ' Invalid text gets a warning without a question; valid text asks for confirmation before
        ' the map, icon and record change.
        If Me.CheckLatLon(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text) Then
            If Windows.Forms.MessageBox.Show("緯度経度の登録ポイントを変更しますか？", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                Try
                    Dim locationLL As MpgCommon.PointLL = Nothing
                    ' The map is centred on the new point and the icon redrawn before the record
                    ' is updated; an exception from any of these steps shows one error message.
                    locationLL = _
                        Me.ConvertMillisecond(Me.txtGoogleMapLat.Text, Me.txtGoogleMapLon.Text)

                    '画面中心を移動
                    Me.MoveMap(locationLL, True)

                    'Google map アイコンを作成
                    Me.CreateGoogleMapIcon(locationLL)

                    ' Only stock number, coordinates and member flag are set for the update; the
                    ' other fields keep the defaults of a new MstLatLonInfo.
                    Dim latLonInfo As New MstLatLonInfo
                    latLonInfo.StockNumber = CommandLineControl.cmbInfo.StockNumber
                    latLonInfo.Latitude = Me.txtGoogleMapLat.Text
                    latLonInfo.Longitude = Me.txtGoogleMapLon.Text
                    latLonInfo.IsPublicMember = Me.chkPublicMember.Checked

                    Me._mstLatLon.UpdateStockLatLon(latLonInfo)

                Catch ex As Exception
                    Windows.Forms.MessageBox.Show("緯度経度の設定に失敗しました。", "エラー", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Else
            Windows.Forms.MessageBox.Show("緯度経度情報が不正です。", "警告", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

#End Region

#Region " イベント"

    Private Sub lblLocalInfoClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLocalInfoClose.Click
        ' Closing the local-info panel goes through ShowSidebar.
        Me.ShowSidebar()
    End Sub

    Private Sub lblLocalInfoClose_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLocalInfoClose.MouseHover
        Dim lbl As Label = DirectCast(sender, Label)
        ' Hover shows a sunken border as button feedback; MouseLeave removes it again.
        lbl.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub lblLocalInfoClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLocalInfoClose.MouseLeave
        Dim lbl As Label = DirectCast(sender, Label)
        lbl.BorderStyle = BorderStyle.None
    End Sub

    Private Sub tstFindAddress_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstFindAddress.KeyDown
        'Enterキーの場合
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the search with the box's text as typed, even when it is empty.
            Dim tool As ToolStripTextBox = DirectCast(sender, ToolStripTextBox)
            'FindAddressを実行
            Me.FindAddress(tool.Text)
        End If

    End Sub

    Private Sub lblFindAddressLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFindAddressLevel.Click
        '住所を選択中の場合
        If Not Me.SplitContainer5.Panel2Collapsed Then
            ' A shown right panel is collapsed before the toolbar height is recalculated.
            Me.SplitContainer5.Panel2Collapsed = True
        End If

        ' The find-address strip takes precedence over the show-text strip when both are visible.
        Dim toolStrip As ToolStrip
        If Me.toolstripFindAddress.Visible Then
            toolStrip = Me.toolstripFindAddress
        ElseIf Me.toolstripShowText.Visible Then
            toolStrip = Me.toolstripShowText
        Else
            toolStrip = Nothing
        End If

        ' The splitter is set to the summed toolbar heights plus the chosen strip's height, so a
        ' 24-pixel menu and four 25-pixel strips give 124.
        If Not toolStrip Is Nothing Then
            'ツールバーの高さ
            Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + _
                Me.toolstripControl.Height + _
                Me.toolstripDraw.Height + _
                Me.toolstripShowText.Height + _
                toolStrip.Height

        ElseIf toolStrip Is Nothing Then
            'ツールバーの高さ
            Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + _
                Me.toolstripControl.Height + _
                Me.toolstripDraw.Height + _
                Me.toolstripShowText.Height
        End If


    End Sub

#End Region

#Region " 緯度経度"
    ''' <summary>
    ''' Datum choice passed to DisplayLatLon; this file only asks for WGS84.
    ''' </summary>
    Private Enum Datum As Integer
        WGS84
        Tokyo
    End Enum

    ''' <summary>
    ''' 緯度経度のチェック
    ''' </summary>
    ''' <param name="lat"></param>
    ''' <param name="lon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckLatLon(ByVal lat As String, ByVal lon As String) As Boolean
        ' Any exception, such as text that cannot be converted to Integer, returns False.
        Try
            '緯度経度がBlankの場合
            If lat = String.Empty OrElse lon = String.Empty Then
                ' Blank text fails first, so the conversions below never see an empty string.
                Return False
            End If
            '緯度経度が 0 の場合
            If CType(lat, Integer) = 0 OrElse CType(lon, Integer) = 0 Then
                ' The zero test converts to Integer, which rounds, so text such as "0.4" also
                ' counts as zero and fails.
                Return False
            End If

            ' Last, the text must convert to a map point; ConvertMillisecond returning Nothing
            ' fails the check.
            If Me.ConvertMillisecond(lat, lon) Is Nothing Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class

#Region "拡張クラス"
''' <summary>
''' Pairs a map point with a Valid or Invalid status.
''' </summary>
Public Class PolyLineInfo

    Public Enum PointStatus As Integer
        Valid
        Invalid
    End Enum
    Public Property PointLL As MpgCommon.PointLL
    Public Property Status As PointStatus
End Class
#End Region
