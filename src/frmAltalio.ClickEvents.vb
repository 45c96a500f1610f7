' Handles the map form's events. It releases the coordinate input controls and detaches every
' handler when the application exits. It routes menu, toolbar, link, combo box and scale label
' clicks to the form's map operations. It also turns left-button presses on the map into rectangle
' selections or distance-measure polylines. The mouse handlers share state across calls:
' _rectLatLonList holds rectangle corners as latitude/longitude, RectState tracks the rectangle
' phase, _offsetsList and _transformZone record how a press hit the rectangle, and
' _polylinePointList holds measured points. MouseDown sets that state, and MouseUp reads it back
' to fill the X, Y, width and height boxes.
Imports MpgCommon
Imports MpgMap
Imports MpgCustom
Imports MpgTransform


Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"

#End Region

#Region "コントロール"
#End Region

#Region "アプリケーション離脱(デバッグ終了)時の処理"
    ''' <summary>
    ''' アプリケーション離脱(デバッグ終了)時の処理
    ''' </summary>
    Private Sub Application_ApplicationExit(ByVal sender As Object, ByVal e As System.EventArgs)

        'X,Y,幅,高さコントロールの解放処理
        _utxtX.Dispose()
        ' Clearing the field after Dispose leaves the form holding Nothing rather than a disposed
        ' control.
        _utxtX = Nothing

        _utxtY.Dispose()
        _utxtY = Nothing

        _utxtWidth.Dispose()
        _utxtWidth = Nothing

        _utxtHeight.Dispose()
        _utxtHeight = Nothing

        'デバッグ終了時に緯度,経度,倍率コントロールを解放しないとイベントが複数回呼ばれてしまう
        _utxtLat.Dispose()
        _utxtLat = Nothing

        _utxtLon.Dispose()
        _utxtLon = Nothing

        _utxtScale.Dispose()
        _utxtScale = Nothing

        'イベントの解放処理
        RemoveHandler Application.ApplicationExit, AddressOf Application_ApplicationExit

        ' A handler is only detached from the same event it was added to, so these lines follow
        ' the AddHandler lines in New.
        RemoveHandler Me.altalioMap.MouseUp, AddressOf Map_MouseUp
        RemoveHandler Me.altalioMap.MouseDown, AddressOf Map_MouseDown
        RemoveHandler Me.altalioMap.MouseMove, AddressOf Map_MouseMove
        RemoveHandler Me.altalioMap.MouseClick, AddressOf Map_MouseClick
        RemoveHandler Me.altalioMap.MouseWheel, AddressOf Map_MouseWheel
        RemoveHandler Me.altalioMap.MouseLeave, AddressOf Map_MouseLeave
        RemoveHandler Me.altalioMap.MapButtonDown, AddressOf Map_MapButtonDown
        RemoveHandler Me.altalioMap.MouseDoubleClick, AddressOf Map_MouseDoubleClick

        ' All these menu and drop-down items share one handler, ToolStripMenuItem_Click, which
        ' tells them apart by reference. An item detached here must match one that was attached to
        ' that same handler.
        RemoveHandler tsmiAddMapImage.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiMoveMap.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiSelectArea.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDistanceMeasure.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmark.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiPinpoint.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiSidebar.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiFindAddress.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiMovePoint.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDrawClear.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiClose.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmarkIcon.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiGoogleMapIcon.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropBookmarkIcon.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropGoogleMapIcon.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmarkTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmarkTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmarkTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiBookmarkTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropBookmarkTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropBookmarkTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropBookmarkTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropBookmarkTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiGoogleMapTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiGoogleMapTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiGoogleMapTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiGoogleMapTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropGoogleMapTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropGoogleMapTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropGoogleMapTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropGoogleMapTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDistanceTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDistanceTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDistanceTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler tsmiDistanceTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropDistanceTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropDistanceTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropDistanceTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        RemoveHandler dropDistanceTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        ' The toolbar buttons share ToolStripButton_Click, which also tells them apart by object
        ' reference.
        RemoveHandler tsbAddMapImage.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbSelectArea.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbDistanceMeasure.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbMoveMap.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbSelectArea.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbDistanceMeasure.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbBookMark.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbPinpoint.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbSidebar.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbMoveCenter.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbFindAddress.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbMoveLL.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbDrawClear.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbChangeArea.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbAreaClear.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbChangeShowText.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbUndo.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbRedo.Click, AddressOf ToolStripButton_Click
        RemoveHandler tsbMeasureClear.Click, AddressOf ToolStripButton_Click
        ' The scale labels share one handler that reads the scale from each label's Name, so these
        ' names carry meaning.
        RemoveHandler status500000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status100000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status25000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status12000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status5000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status2500.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler status1000.Click, AddressOf ScaleStatusLabel_Click
        RemoveHandler lblGoogleMapLink.Click, AddressOf GoogleMapLink_Click
        ' Both combo boxes share one handler, which branches on which box raised the event.
        RemoveHandler tscShowString.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged
        RemoveHandler tscPaletteStyle.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged

    End Sub
#End Region

#Region "クリック処理"
    ''' <summary>
    ''' クリック処理
    ''' </summary>
    Private Sub ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' DirectCast throws InvalidCastException if the sender is not a ToolStripMenuItem, so only
        ' menu items may be attached to this handler.
        Dim menuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' Select Case True runs the first branch whose reference test matches. An item with no
        ' matching branch does nothing.
        Select Case True
            Case menuItem Is tsmiAddMapImage
                AddMapImage()
            Case menuItem Is tsmiDrawClear
                ClearDrawGraphics()
            Case menuItem Is tsmiMoveMap
                ' The three mode items map to DrawMode.None, Rectangle and PolyLine. The toolbar
                ' handler uses the same mapping, so both entry points leave the map in the same
                ' mode.
                SetMapMode(DrawMode.None)
            Case menuItem Is tsmiSelectArea
                SetMapMode(DrawMode.Rectangle)
            Case menuItem Is tsmiDistanceMeasure
                SetMapMode(DrawMode.PolyLine)
            Case menuItem Is tsmiBookmark
                SetBookMark()
            Case menuItem Is tsmiPinpoint
                ' Pinpointing needs a searched address. While _addressLatLon is Nothing the click
                ' is ignored. Otherwise the map moves first, and then the pin and hit point are
                ' created at that same coordinate.
                If Not _addressLatLon Is Nothing Then
                    'MPGマップへ地図描画
                    MoveMap(_addressLatLon, True)

                    'ピンポイント表示
                    CreatePinPoint(_addressLatLon)

                    'ビットマップ作成
                    CreateHitPoint(_addressLatLon, False)

                End If
            Case menuItem Is tsmiSidebar
                ShowSidebar()
            Case menuItem Is tsmiCenterMark
                ShowCenterMark()
            Case menuItem Is tsmiFindAddress
                ShowOptionToolStrip(toolstripFindAddress)
            Case menuItem Is tsmiMovePoint
                ShowOptionToolStrip(toolstripLL)
            Case menuItem Is tsmiClose
                Me.Close()
            ' The clicked item itself is passed on, so ShowIconTextObject can tell which of the
            ' four icon items (menu or drop-down, bookmark or Google Map) was chosen.
            Case menuItem Is tsmiBookmarkIcon
                'ブックマークアイコン
                ShowIconTextObject(menuItem)
            Case menuItem Is tsmiGoogleMapIcon
                'GoogleMapアイコン
                ShowIconTextObject(menuItem)
            Case menuItem Is dropBookmarkIcon
                'ブックマークアイコン
                ShowIconTextObject(menuItem)
            Case menuItem Is dropGoogleMapIcon
                'GoogleMapアイコン
                ShowIconTextObject(menuItem)
            ' All 24 alignment items (bookmark, Google Map and distance, each as menu and
            ' drop-down, in four directions) go to the same call. The passed item alone tells
            ' AlterTextAlignTextObject which target and which direction were picked.
            Case menuItem Is tsmiBookmarkTextAlignRight
                'ブックマーク文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiBookmarkTextAlignLeft
                'ブックマーク文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiBookmarkTextAlignTop
                'ブックマーク文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiBookmarkTextAlignBottom
                'ブックマーク文字列下
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropBookmarkTextAlignRight
                'ブックマーク文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropBookmarkTextAlignLeft
                'ブックマーク文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropBookmarkTextAlignTop
                'ブックマーク文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropBookmarkTextAlignBottom
                'ブックマーク文字列下
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiGoogleMapTextAlignRight
                'GoogleMap文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiGoogleMapTextAlignLeft
                'GoogleMap文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiGoogleMapTextAlignTop
                'GoogleMap文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiGoogleMapTextAlignBottom
                'GoogleMap文字列下
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropGoogleMapTextAlignRight
                'GoogleMap文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropGoogleMapTextAlignLeft
                'GoogleMap文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropGoogleMapTextAlignTop
                'GoogleMap文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropGoogleMapTextAlignBottom
                'GoogleMap文字列下
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiDistanceTextAlignRight
                '距離文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiDistanceTextAlignLeft
                '距離文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiDistanceTextAlignTop
                '距離文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is tsmiDistanceTextAlignBottom
                '距離文字列下
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropDistanceTextAlignRight
                '距離文字列右
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropDistanceTextAlignLeft
                '距離文字列左
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropDistanceTextAlignTop
                '距離文字列上
                AlterTextAlignTextObject(menuItem)
            Case menuItem Is dropDistanceTextAlignBottom
                '距離文字列下
                AlterTextAlignTextObject(menuItem)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors the menu handler for the shared actions, with the same DrawMode mapping and the same
    ''' pinpoint sequence. It adds toolbar-only actions for centering, rectangle editing, polyline
    ''' undo/redo, free display text, address search and moving to a typed coordinate.
    ''' </summary>
    Private Sub ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stripButton As ToolStripButton = DirectCast(sender, ToolStripButton)
        ' Only the tsbMoveLL branch assigns targetLL.
        Dim targetLL As PointLL
        Select Case True
            Case stripButton Is tsbAddMapImage
                AddMapImage()
            Case stripButton Is tsbDrawClear
                ClearDrawGraphics() '描画オブジェクトをクリア

            Case stripButton Is tsbMoveMap
                SetMapMode(DrawMode.None)
            Case stripButton Is tsbSelectArea
                SetMapMode(DrawMode.Rectangle)
            Case stripButton Is tsbDistanceMeasure
                SetMapMode(DrawMode.PolyLine)
            Case stripButton Is tsbBookMark
                SetBookMark()
            Case stripButton Is tsbPinpoint
                If Not _addressLatLon Is Nothing Then
                    'MPGマップへ地図描画
                    MoveMap(_addressLatLon, True)

                    'ピンポイント表示
                    CreatePinPoint(_addressLatLon)

                    'ビットマップ作成
                    CreateHitPoint(_addressLatLon, False)

                End If

            Case stripButton Is tsbSidebar
                ShowSidebar()
            Case stripButton Is tsbMoveCenter
                MoveCenter()
            Case stripButton Is tsbChangeArea
                AlterRectangleObject()
            Case stripButton Is tsbAreaClear
                ClearDrawRectangle() '描画矩形オブジェクトをクリア
            Case stripButton Is tsbUndo
                PolyLinePointUndo()
            Case stripButton Is tsbRedo
                PolyLinePointRedo()
            Case stripButton Is tsbMeasureClear
                ClearDrawPolyLine() '描画距離計測オブジェクトをクリア
            Case stripButton Is tsbChangeShowText
                ChangeShowStringComboBoxFreeItem()
            Case stripButton Is tsbFindAddress
                ' The search box text is passed exactly as typed, with no trimming or empty check
                ' here.
                FindAddress(tstFindAddress.Text)
            Case stripButton Is tsbMoveLL
                ' Both texts must pass CheckLatLon before ConvertMillisecond turns them into a
                ' PointLL. On failure a warning is shown and the map stays where it is. This path
                ' passes True to CreateHitPoint, while the pinpoint path passes False.
                If CheckLatLon(_utxtLat.Text, _utxtLon.Text) Then
                    targetLL = ConvertMillisecond(_utxtLat.Text, _utxtLon.Text)
                    MoveMap(targetLL, True)
                    CreateHitPoint(targetLL, True)
                Else
                    MessageBox.Show("緯度経度情報が不正です。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only lblGoogleMapLink is acted on. The latitude and longitude texts are handed to
    ''' ShowGoogleMap without validation.
    ''' </summary>
    Private Sub GoogleMapLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim link As LinkLabel = DirectCast(sender, LinkLabel)
        Select Case True
            Case link Is lblGoogleMapLink
                ShowGoogleMap(txtGoogleMapLat.Text, txtGoogleMapLon.Text)
        End Select
    End Sub

    Private Sub ToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stripComboBox As ToolStripComboBox = DirectCast(sender, ToolStripComboBox)
        Dim customObject As BaseObject
        Select Case True
            Case stripComboBox Is tscShowString
                '先頭か末尾を選択しているか判定
                If stripComboBox.SelectedIndex = stripComboBox.Items.Count - 1 Then
                    tsbChangeShowText.Enabled = True
                    tstShowString.Enabled = True
                Else
                    tsbChangeShowText.Enabled = False
                    tstShowString.Enabled = False
                End If

                ' The text box is always overwritten with the bound SelectedValue of the chosen
                ' entry, even when free editing is enabled.
                tstShowString.Text = CStr(stripComboBox.ComboBox.SelectedValue)
                ' Only the first custom object whose ID is "PinPoint" is updated, because of Exit
                ' For. If there is none, the map data is not refreshed.
                For Each customObject In _customList
                    If customObject.ID = "PinPoint" Then

                        ' Index 0 always gets a "label：value" title. Index 1 gets the prefix only
                        ' when IsUseStockCode is set. Other indexes show the bare value. For
                        ' example, with index 1, label "X", value "123" and stock codes off, the
                        ' title becomes "123".
                        If stripComboBox.SelectedIndex = 0 OrElse stripComboBox.SelectedIndex = 1 Then
                            If CommandLineControl.cmbInfo.IsUseStockCode Then
                                DirectCast(customObject, TextObject).Title = stripComboBox.Text & "：" & tstShowString.Text
                            Else
                                If stripComboBox.SelectedIndex = 0 Then
                                    DirectCast(customObject, TextObject).Title = stripComboBox.Text & "：" & tstShowString.Text
                                Else
                                    DirectCast(customObject, TextObject).Title = tstShowString.Text
                                End If
                            End If
                        Else
                            DirectCast(customObject, TextObject).Title = tstShowString.Text
                        End If
                        ' The offset is recomputed from the new title and the pin icon type.
                        ' SetCustomData then pushes the whole list to the map.
                        DirectCast(customObject, TextObject).Offset = GetTextObjectOffset(DirectCast(customObject, TextObject).Title, IconType.Pin)
                        altalioMap.SetCustomData(_customList, False)
                        Exit For
                    End If
                Next
            Case stripComboBox Is tscPaletteStyle
                '配色種類を変更する
                altalioMap.StyleName = stripComboBox.SelectedItem.ToString()

                '再描画する
                altalioMap.ResetMap()
        End Select
    End Sub

    Private Sub ScaleStatusLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'ステータスバーの縮尺クリック
        Dim scaleStatus As ToolStripStatusLabel = DirectCast(sender, ToolStripStatusLabel)
        ' The scale comes from the label's Name. For example, "status25000" becomes "25000" after
        ' Replace and then 25000 after CInt. A label whose name is not "status" followed by digits
        ' would make CInt throw.
        Me.altalioMap.MapScale = CInt(Replace(scaleStatus.Name, "status", ""))
        ' The repaint happens before GetMapScale refreshes the magnification text and before the
        ' custom data is re-sent for the new scale.
        Me.altalioMap.RePaint()        '再描画

        '倍率表示用テキストを更新
        GetMapScale()

        'コメントを縮尺で表示・非表示を決定する
        altalioMap.SetCustomData(_customList, False)
    End Sub
#End Region

#Region "マウスのイベント"

    ''' <summary>
    ''' Acts only on the left button in the map's CustomMode, and only while rectangle drawing is
    ''' selected.
    ''' </summary>
    Private Sub Map_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso Me.altalioMap.MapMode = MpgMap.MapMode.CustomMode Then
            Select Case MapDrawMode
                Case DrawMode.Rectangle
                    ' Needs two stored corners. X and Y come from the first corner's pixel
                    ' position, and width and height are absolute differences. For example,
                    ' corners (100,50) and (40,80) give X 100, Y 50, width 60 and height 30.
                    If _rectLatLonList.Count > 1 Then
                        ' Move offsets and the resize zone are reset, so the next press starts
                        ' with no leftover hit state.
                        _offsetsList.Clear()
                        _transformZone = -1
                        Dim pointsBeforeLL() As Point = ConvertPixel(New PointLL() {_rectLatLonList(0)})

                        '高さと幅を求める
                        Dim pointsAfterLL() As Point = ConvertPixel(New PointLL() {_rectLatLonList(1)})
                        _utxtX.Text = pointsBeforeLL(0).X.ToString
                        _utxtY.Text = pointsBeforeLL(0).Y.ToString
                        _utxtWidth.Text = Math.Abs(pointsBeforeLL(0).X - pointsAfterLL(0).X)
                        _utxtHeight.Text = Math.Abs(pointsBeforeLL(0).Y - pointsAfterLL(0).Y)

                        RectState = RectangleState.Create
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the rectangle or polyline state on a left press in CustomMode. Map_MouseUp later reads
    ''' the rectangle state.
    ''' </summary>
    Private Sub Map_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso Me.altalioMap.MapMode = MpgMap.MapMode.CustomMode Then
            Select Case MapDrawMode
                Case DrawMode.Rectangle
                    '矩形
                    Dim points As Point() = {e.Location}

                    ' Logs the raw pixel position at debug level before it is converted.
                    Logger.LogWrite("MouseDown:" & e.X & "," & e.Y, Logger.MessageType.Debug, Nothing)
                    ' The press point is converted from pixels to latitude/longitude once, and
                    ' each branch below uses it.
                    Dim pointsLL As PointLL() = ConvertLatLon(points)
                    ' With no rectangle in progress, the press is stored as a corner. With exactly
                    ' two corners, the press is tested against the rectangle. In any other state
                    ' the press changes nothing.
                    If RectState = RectangleState.None Then
                        _rectLatLonList.Add(pointsLL(0))
                    ElseIf _rectLatLonList.Count = 2 Then
                        Dim pointsBeforeLL() As Point = ConvertPixel(New PointLL() {_rectLatLonList(0)})
                        Dim pointsAfterLL() As Point = ConvertPixel(New PointLL() {_rectLatLonList(1)})
                        ' The stored corners are converted back to pixels, so the hit test follows
                        ' the map's current position and scale.
                        Dim rect As Rectangle = DrawObject.DrawRectangle(pointsBeforeLL(0), pointsAfterLL(0))
                        If rect.Contains(e.Location) Then
                            ' A zone of -1 means the press is inside the rectangle but on no
                            ' transform zone, so the rectangle is moved. Any other zone means a
                            ' resize.
                            _transformZone = GetTransformZone(e.Location.X, e.Location.Y)
                            If _transformZone = -1 Then
                                ' Stores the press position relative to the first corner. For
                                ' example, a press at (130,70) with the first corner at (100,50)
                                ' stores (30,20).
                                _offsetsList.Add(New Point(e.Location.X - pointsBeforeLL(0).X, e.Location.Y - pointsBeforeLL(0).Y))
                                RectState = RectangleState.Move
                            Else
                                RectState = RectangleState.Resize
                            End If
                        Else
                            RectState = RectangleState.Create
                        End If
                    End If
                ' Each left press adds one measured point.
                Case DrawMode.PolyLine
                    '線
                    Dim points As Point() = {e.Location}
                    Dim pointsLL As PointLL() = ConvertLatLon(points)

                    '古い無効なポイントを除外
                    For index As Integer = _polylinePointList.Count - 1 To 0 Step -1
                        If _polylinePointList(index).Status = PolyLineInfo.PointStatus.Invalid Then
                            _polylinePointList.RemoveAt(index)
                        End If
                    Next

                    ' The new point is always appended as Valid, after the cleanup above.
                    Dim info As New PolyLineInfo
                    info.PointLL = pointsLL(0)
                    info.Status = PolyLineInfo.PointStatus.Valid
                    _polylinePointList.Add(info)

                    ' From the second point on, the polyline object is rebuilt. The first point
                    ' only draws a start marker and enables Undo.
                    If _polylinePointList.Count > 1 Then
                        CreatePolyLineObject()
                    Else
                        '始点を描画
                        CreatePolyLineStartPoint(pointsLL(0))
                        tsbUndo.Enabled = True
                    End If


            End Select
        End If
    End Sub

#End Region

End Class
