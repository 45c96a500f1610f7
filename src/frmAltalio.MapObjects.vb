' Handles mouse and map events on the form's map control and builds the overlay objects drawn on
' it: a rectangular selection that can be dragged out, moved and resized, a single pin, a "Hit"
' marker at the last left press, and a Google Map marker. Every overlay is a BaseObject kept in
' _customList, and a change becomes visible when the whole list is passed to
' altalioMap.SetCustomData. Rectangle corners live in _rectLatLonList as latitude/longitude and
' are converted to pixels with ConvertPixel and back with ConvertLatLon on each use, so they stay
' tied to map positions rather than screen pixels. SetMapMode must switch the map to CustomMode
' before the rectangle handling in Map_MouseMove runs. IDs such as "Hit", "PinPoint" and
' "GoogleMap" are how the methods find, replace and keep each other's objects.
Option Strict On

Imports MpgCommon
Imports MpgCustom
Imports MpgCustom.MpgCustomEnum
Imports MpgMap

Imports MpgTransform

Partial Public Class frmAltalio

#Region " マウス操作イベント "

    ''' <summary>
    ''' The rectangle logic runs only in CustomMode with the Rectangle draw mode. The coordinate
    ''' display at the end runs in every mode whenever no button is held. Any exception inside the
    ''' rectangle logic is logged through Logger and not rethrown.
    ''' </summary>
    Private Sub Map_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles altalioMap.MouseMove
        If altalioMap.MapMode = MpgMap.MapMode.CustomMode Then
            Try
                Select Case MapDrawMode
                    Case DrawMode.Rectangle
                        ' Dragging with the left button needs a first corner already stored in
                        ' _rectLatLonList. Which edit happens is decided by RectState, which the
                        ' hover branch below sets to Move or Resize.
                        If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso _rectLatLonList.Count >= 1 Then
                            Dim points As Point() = New Point(0) {}
                            points(0) = e.Location
                            Dim ptllList As PointLL() = ConvertLatLon(points)
                            Select Case RectState
                                Case RectangleState.None
                                    ' In the None state the drag is creating the rectangle. Index
                                    ' 0 is the fixed first corner, and index 1 is replaced by the
                                    ' current mouse position on every move, so the list stays at
                                    ' two entries.
                                    If Me._rectLatLonList.Count > 1 Then
                                        Me._rectLatLonList.RemoveAt(1) ' リストが0個の場合はエラーになるため
                                    End If
                                    Me._rectLatLonList.Add(ptllList(0))
                                    CreateRectangleObject()
                                Case RectangleState.Move
                                    ' Move keeps the rectangle's pixel size at the current zoom
                                    ' and places its first corner at the mouse minus the grab
                                    ' offset in _offsetsList(0). Example: corners at pixels
                                    ' (20,40) and (100,80) give w=80 and h=40; a mouse at (70,60)
                                    ' with offset (10,5) gives sp=(60,55) and ep=(140,95). Because
                                    ' w and h are absolute values, ep always lies to the lower
                                    ' right of sp.
                                    Dim ptlist1 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(0)})
                                    Dim ptlist2 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(1)})
                                    ' 座標取得
                                    Dim w As Integer = Math.Abs(ptlist1(0).X - ptlist2(0).X)
                                    Dim h As Integer = Math.Abs(ptlist1(0).Y - ptlist2(0).Y)
                                    Dim sp As New Point(e.Location.X - Me._offsetsList(0).X, e.Location.Y - Me._offsetsList(0).Y)
                                    Dim ep As New Point(sp.X + w, sp.Y + h)
                                    Dim ptll1 As PointLL() = ConvertLatLon(New Point() {sp})
                                    Dim ptll2 As PointLL() = ConvertLatLon(New Point() {ep})
                                    Me._rectLatLonList.Clear()
                                    Me._rectLatLonList.Add(ptll1(0))
                                    Me._rectLatLonList.Add(ptll2(0))
                                    CreateRectangleObject()
                                Case RectangleState.Resize
                                    ' Resize changes only the coordinates that belong to the
                                    ' grabbed handle. It relies on the hover branch having
                                    ' reordered the list so that index 0 is the top-left corner
                                    ' and index 1 the bottom-right.
                                    Dim ptlist1 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(0)})
                                    Dim ptlist2 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(1)})
                                    ' TransFormZone -1 のケースはない
                                    Select Case Me._transformZone
                                        ' With index 0 as top-left and index 1 as bottom-right,
                                        ' the zones map to handles row by row: 0 top-left, 1 top
                                        ' edge, 2 top-right, 3 left edge, 4 right edge, 5
                                        ' bottom-left, 6 bottom edge, 7 bottom-right. Edge zones
                                        ' change one coordinate and corner zones change two, each
                                        ' taken from the stored corner that owns that side.
                                        Case 0
                                            ptlist1(0).X = e.Location.X
                                            ptlist1(0).Y = e.Location.Y
                                        Case 1
                                            ptlist1(0).Y = e.Location.Y
                                        Case 2
                                            ptlist2(0).X = e.Location.X
                                            ptlist1(0).Y = e.Location.Y
                                        Case 3
                                            ptlist1(0).X = e.Location.X
                                        Case 4
                                            ptlist2(0).X = e.Location.X
                                        Case 5
                                            ptlist1(0).X = e.Location.X
                                            ptlist2(0).Y = e.Location.Y
                                        Case 6
                                            ptlist2(0).Y = e.Location.Y
                                        Case 7
                                            ptlist2(0).X = e.Location.X
                                            ptlist2(0).Y = e.Location.Y
                                        Case Else
                                    End Select

                                    ' Both corners are converted back to latitude/longitude and
                                    ' the list is rebuilt, so the stored rectangle follows the
                                    ' pixels just edited. CreateRectangleObject then redraws from
                                    ' the list.
                                    Dim ptll1 As PointLL() = ConvertLatLon(New Point() {ptlist1(0)})
                                    Dim ptll2 As PointLL() = ConvertLatLon(New Point() {ptlist2(0)})
                                    Me._rectLatLonList.Clear()
                                    Me._rectLatLonList.Add(ptll1(0))
                                    Me._rectLatLonList.Add(ptll2(0))
                                    CreateRectangleObject()
                            End Select
                        Else
                            ' None状態じゃなければ現在の状態を見る
                            If Me.RectState <> RectangleState.None Then
                                ' With no drag in progress, the two corners are reordered so that
                                ' index 0 holds the smaller X and Y and index 1 the larger, which
                                ' is the layout the Move and Resize branches expect. Example:
                                ' pixel corners (100,40) and (20,80) become (20,40) and (100,80).
                                Dim ptlist1 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(0)})
                                Dim ptlist2 As Point() = ConvertPixel(New PointLL() {Me._rectLatLonList(1)})
                                Dim p1x As Integer, p1y As Integer, p2x As Integer, p2y As Integer
                                If (ptlist1(0).X < ptlist2(0).X) Then
                                    p1x = ptlist1(0).X : p2x = ptlist2(0).X
                                Else
                                    p1x = ptlist2(0).X : p2x = ptlist1(0).X
                                End If
                                If (ptlist1(0).Y < ptlist2(0).Y) Then
                                    p1y = ptlist1(0).Y : p2y = ptlist2(0).Y
                                Else
                                    p1y = ptlist2(0).Y : p2y = ptlist1(0).Y
                                End If
                                Dim ptll1 As PointLL() = ConvertLatLon(New Point() {New Point(p1x, p1y)})
                                Dim ptll2 As PointLL() = ConvertLatLon(New Point() {New Point(p2x, p2y)})
                                Me._rectLatLonList.Clear()
                                Me._rectLatLonList.Add(ptll1(0))
                                Me._rectLatLonList.Add(ptll2(0))

                                ' Hovering decides the next drag. Inside the rectangle, a point in
                                ' a handle zone from GetTransformZone selects Resize and any other
                                ' point selects Move. Outside it, only the cursor is reset and
                                ' RectState keeps its value.
                                Dim rect As Rectangle = DrawObject.DrawRectangle(New Point(p1x, p1y), New Point(p2x, p2y))
                                If rect.Contains(e.Location) Then
                                    If Me.GetTransformZone(e.Location.X, e.Location.Y) > -1 Then
                                        Me.RectState = RectangleState.Resize
                                    Else
                                        Me.RectState = RectangleState.Move
                                    End If
                                Else
                                    Me.Cursor = System.Windows.Forms.Cursors.Arrow

                                End If
                            End If
                        End If
                    Case DrawMode.PolyLine
                End Select
            Catch ex As Exception
                Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            End Try
        End If

        ' ハンドリング以後押していない場合は緯度経度、カーソルアイコンだけ表示
        If e.Button = System.Windows.Forms.MouseButtons.None Then
            If altalioMap.MapMode = MpgMap.MapMode.TransformMode Then
                Me.Cursor = System.Windows.Forms.Cursors.Hand
            End If

            Dim strLat As String = String.Empty
            Dim strLon As String = String.Empty
            Dim ptll_item As PointLL()
            ' The position comes from the global cursor position mapped into the map's client area
            ' rather than from e.Location. DisplayLatLon fills the two strings in the WGS84 datum
            ' for the status bar.
            ptll_item = Me.ConvertLatLon(New Point() {Me.altalioMap.PointToClient(System.Windows.Forms.Cursor.Position)})
            Me.DisplayLatLon(ptll_item(0), Datum.WGS84, strLat, strLon)
            statusLat.Text = "緯度：" + strLat + "度"
            statusLon.Text = "経度：" + strLon + "度"
        End If

    End Sub

    Private Sub Map_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles altalioMap.MouseClick
    End Sub

    Private Sub Map_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles altalioMap.MouseDoubleClick
        ' A double left click in the default draw mode turns the current "Hit" marker into the
        ' pin. Map_MapButtonDown places that marker on a left press in this same mode. Only the
        ' first "Hit" found is used; with none, nothing happens.
        If Me.MapDrawMode = DrawMode.None Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                Dim ptll As PointLL = Nothing
                For Each custom As BaseObject In Me._customList
                    ' クールアニメーションの為、ユーザー定義IDが"Hit"の場合はブックマーク処理
                    If custom.ID = "Hit" Then
                        ptll = DirectCast(custom, TextObject).Point
                        Me.CreatePinPoint(ptll)
                        Exit For
                    End If
                Next

            End If
        End If
    End Sub

    Private Sub Map_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles altalioMap.MouseWheel
        ' Zooming changes the pixel scale, so the scale is refreshed. The unchanged overlay list
        ' is then resubmitted so the map draws it at the new scale.
        Me.GetMapScale()
        Me.altalioMap.SetCustomData(Me._customList, False)
    End Sub

    Private Sub Map_MouseLeave(sender As Object, e As EventArgs) Handles altalioMap.MouseLeave
        ' Map_MouseMove sets the Hand or Arrow cursor over the map, so leaving the map restores
        ' the form's default cursor.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

#Region " MAP操作イベント "

    Private Sub Map_MapButtonDown(sender As Object, e As MpgMap.Args.MapButtonDownArgs) Handles altalioMap.MapButtonDown
        ' ボタンダウン時のポインタ位置を選択
        If e.Button = MouseButtons.Left AndAlso Me.MapDrawMode = DrawMode.None Then
            ' ポイント描画
            Me.CreateHitPoint(e.Position, True)

            ' A left press in the default mode drops a visible "Hit" marker with a 16x16 icon.
            ' Unless Google Map linking is active (IsPublicGoogleMap), its coordinates are also
            ' copied into the Google Map latitude and longitude boxes.
            Dim strLat As String = String.Empty
            Dim strLon As String = String.Empty
            Me.DisplayLatLon(e.Position, Datum.WGS84, strLat, strLon)
            If Me.IsPublicGoogleMap = False Then
                Me.txtGoogleMapLat.Text = strLat
                Me.txtGoogleMapLon.Text = strLon
            End If
        End If
    End Sub

#End Region

#Region " 地図設定関連 "

    ''' <summary>
    ''' Keeps the menu item (tsmi) and toolbar button (tsb) of each mode checked in step, so after
    ''' any of the three modes exactly one of move, select-area and distance-measure is checked.
    ''' Only DrawMode.None returns the map to TransformMode. The two drawing modes use CustomMode,
    ''' so that Map_MouseMove edits the rectangle. A value outside these three cases changes only
    ''' MapDrawMode.
    ''' </summary>
    Private Sub SetMapMode(ByVal mode As DrawMode)
        Me.MapDrawMode = mode
        Select Case mode
            Case DrawMode.None
                altalioMap.MapMode = MpgMap.MapMode.TransformMode
                Me.tsmiMoveMap.Checked = True
                Me.tsbMoveMap.Checked = True
                Me.tsmiSelectArea.Checked = False
                Me.tsbSelectArea.Checked = False
                Me.tsmiDistanceMeasure.Checked = False
                Me.tsbDistanceMeasure.Checked = False
                Me.tsbMoveCenter.Visible = True
                Me.VisibleRectangleControl(False)
                VisiblePolyLineControl(False)
            Case DrawMode.Rectangle
                altalioMap.MapMode = MpgMap.MapMode.CustomMode
                Me.tsmiMoveMap.Checked = False
                Me.tsbMoveMap.Checked = False
                Me.tsmiSelectArea.Checked = True
                Me.tsbSelectArea.Checked = True
                Me.tsmiDistanceMeasure.Checked = False
                Me.tsbDistanceMeasure.Checked = False
                Me.tsbMoveCenter.Visible = False
                Me.VisibleRectangleControl(True)
                Me.VisiblePolyLineControl(False)
            Case DrawMode.PolyLine
                altalioMap.MapMode = MpgMap.MapMode.CustomMode
                Me.tsmiMoveMap.Checked = False
                Me.tsbMoveMap.Checked = False
                Me.tsmiSelectArea.Checked = False
                Me.tsbSelectArea.Checked = False
                Me.tsmiDistanceMeasure.Checked = True
                Me.tsbDistanceMeasure.Checked = True
                Me.tsbMoveCenter.Visible = False
                Me.VisibleRectangleControl(False)
                Me.VisiblePolyLineControl(True)
        End Select
    End Sub

#End Region

#Region " ポイント生成 関連宣言 "

    ''' <summary>
    ''' Shifts a point by a fixed number of pixels so the stored position is the icon's corner
    ''' rather than the clicked spot. The shift is applied in pixels at the current zoom and then
    ''' converted back, so its size in degrees depends on the zoom at creation time. A pin moves 7
    ''' left and 5 up; GoogleMap and LocalInfo move 1 right and 10 up; other types get no shift.
    ''' </summary>
    Private Function GetIconPointLL(ByVal ptll As PointLL, ByVal type As IconType) As PointLL
        Dim ptPixel As Point() = Me.ConvertPixel(New PointLL() {ptll})
        ' Pointはアイコンの左隅を指定
        Select Case type
            Case IconType.Pin
                ptPixel(0).X -= 7
                ptPixel(0).Y -= 5
            Case IconType.GoogleMap
                ptPixel(0).X += 1
                ptPixel(0).Y -= 10
            Case IconType.LocalInfo
                ptPixel(0).X += 1
                ptPixel(0).Y -= 10
        End Select
        Dim ptllReturn As PointLL() = Me.ConvertLatLon(New Point() {ptPixel(0)})
        Return ptllReturn(0)
    End Function

    ''' <summary>
    ''' Computes the pixel offset of an overlay's title from its icon. Title width is estimated from
    ''' the Shift_JIS byte count at 3 pixels per byte: 6 for each full pair plus 3 for an odd byte,
    ''' so a double-byte character counts as 6 pixels. Example: a 10-byte title gives 5*6+0=30; as a
    ''' Pin, 30 is under 78 so 30 is added, and with right alignment the result is (60,0).
    ''' </summary>
    Private Function GetTextObjectOffset(ByVal title As String, ByVal type As IconType) As Point
        Dim ret As Point = Nothing
        ' オフセット
        Dim lenOffset As Integer = 0
        Dim strCount As Integer, strHalf As Integer, strMod As Integer
        If title <> String.Empty Then
            strCount = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(title)
            strHalf = strCount \ 2
            strMod = strCount Mod 2
            lenOffset = (strHalf * 6) + (strMod * 3)
        End If
        Select Case type
            Case IconType.Pin
                ' Pin titles estimated at 78 pixels or more get a 20 pixel margin instead of 30.
                If lenOffset < 78 Then
                    lenOffset = lenOffset + 30
                Else
                    lenOffset = lenOffset + 20
                End If
                ' Each alignment can be checked on the menu item or on its drop-down twin. The
                ' first checked case in the order right, left, top, bottom wins. Top and bottom
                ' use a fixed 50 pixels regardless of title length.
                Select Case True
                    Case tsmiBookmarkTextAlignRight.Checked, dropBookmarkTextAlignRight.Checked
                        ret = New Point(lenOffset, 0)
                    Case tsmiBookmarkTextAlignLeft.Checked, dropBookmarkTextAlignLeft.Checked
                        ret = New Point(lenOffset * -1, 0)
                    Case tsmiBookmarkTextAlignTop.Checked, dropBookmarkTextAlignTop.Checked
                        ret = New Point(0, -50)
                    Case tsmiBookmarkTextAlignBottom.Checked, dropBookmarkTextAlignBottom.Checked
                        ret = New Point(0, 50)
                End Select

            Case IconType.GoogleMap
                lenOffset = lenOffset + 20
                Select Case True
                    Case tsmiGoogleMapTextAlignRight.Checked, dropGoogleMapTextAlignRight.Checked
                        ret = New Point(lenOffset, 0)
                    Case tsmiGoogleMapTextAlignLeft.Checked, dropGoogleMapTextAlignLeft.Checked
                        ret = New Point(lenOffset * -1, 0)
                    Case tsmiGoogleMapTextAlignTop.Checked, dropGoogleMapTextAlignTop.Checked
                        ret = New Point(0, -50)
                    Case tsmiGoogleMapTextAlignBottom.Checked, dropGoogleMapTextAlignBottom.Checked
                        ret = New Point(0, 50)
                End Select
            ' LocalInfo sets no offset.
            Case IconType.LocalInfo
            Case IconType.PolyLine
                lenOffset = lenOffset + 30
                Select Case True
                    Case tsmiDistanceTextAlignRight.Checked, dropDistanceTextAlignRight.Checked
                        ret = New Point(lenOffset, 0)
                    Case tsmiDistanceTextAlignLeft.Checked, dropDistanceTextAlignLeft.Checked
                        ret = New Point(lenOffset * -1, 0)
                    Case tsmiDistanceTextAlignTop.Checked, dropDistanceTextAlignTop.Checked
                        ret = New Point(0, -50)
                    Case tsmiDistanceTextAlignBottom.Checked, dropDistanceTextAlignBottom.Checked
                        ret = New Point(0, 50)
                End Select
        End Select
        ' Point is a structure, so when no case sets ret (LocalInfo, or no alignment checked) the
        ' result is (0,0).
        Return ret
    End Function

#End Region

#Region " ポイント生成 関連処理 "

#Region " クリック処理 関連 "

    ''' <summary>
    ''' Keeps a single pin. Every "PinPoint" and "Hit" object is removed, walking the list backward
    ''' so that RemoveAt does not shift entries still to be visited. A new pin is then built at the
    ''' icon-adjusted position and appended.
    ''' </summary>
    Private Sub CreatePinPoint(ByVal ptll As PointLL)
        ' 削除処理
        For i As Integer = Me._customList.Count - 1 To 0 Step -1
            If DirectCast(Me._customList(i), BaseObject).ID = "PinPoint" Or DirectCast(Me._customList(i), BaseObject).ID = "Hit" Then
                Me._customList.RemoveAt(i)
            End If
        Next

        ' 生成処理
        Dim textObject As New TextObject

        textObject.ID = "PinPoint"
        textObject.pen = New Pen(Brushes.Blue)
        textObject.brush = Brushes.White
        textObject.TextColor = Color.Black
        textObject.Point = Me.GetIconPointLL(ptll, IconType.Pin)
        textObject.TitleFont = New Font("MS UI Gothic", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        textObject.OriginStyle = OriginStyleEnum.IconPoint
        textObject.IconZoom = IconZoomLevelEnum.Magnify

        ' With combo index 0 or 1, the combo text is prefixed as "label：text" when the stock code
        ' option is on; without that option only index 0 gets the prefix. Any other index shows
        ' the text box alone.
        If Me.tscShowString.SelectedIndex = 0 OrElse Me.tscShowString.SelectedIndex = 1 Then
            If CommandLineControl.cmbInfo.IsUseStockCode = True Then
                textObject.Title = Me.tscShowString.Text & "：" & Me.tstShowString.Text
            Else
                If Me.tscShowString.SelectedIndex = 0 Then
                    textObject.Title = Me.tscShowString.Text & "：" & Me.tstShowString.Text
                Else
                    textObject.Title = Me.tstShowString.Text
                End If
            End If
        Else
            textObject.Title = Me.tstShowString.Text
        End If
        textObject.Offset = Me.GetTextObjectOffset(textObject.Title, IconType.Pin)

        ' With the bookmark icon option checked, the pin shows Map_Icon.ico from
        ' SystemProperty.MapIconDir scaled to 32x32. Otherwise it is drawn as a text balloon with
        ' no icon.
        If Me.tsmiBookmarkIcon.Checked = True Then
            Dim iconAbs As String = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") + "Map_Icon.ico"
            Dim icon As Image = Nothing
            ' DrawText指定のオブジェクトはnullでないとエラーになる
            Using fsIcon As New System.IO.FileStream(iconAbs, System.IO.FileMode.Open, IO.FileAccess.Read)
                icon = DrawObject.DrawImage(Image.FromStream(fsIcon, False), 32, 32)
                fsIcon.Close()
            End Using
            textObject.Icon = DirectCast(icon, Bitmap)
            textObject.BallonStyle = BallonStyleEnum.Icon
        Else
            textObject.Icon = Nothing
            textObject.BallonStyle = BallonStyleEnum.DrawText
        End If
        ' AddCustomObject also pushes the list to the map, so the pin appears at once.
        Me.AddCustomObject(textObject)

        ' Google map 連携中でなければ、Google Map の対応するテキストボックスに緯度経度を表示
        If Me.IsPublicGoogleMap = False Then
            Dim strLat As String = String.Empty
            Dim strLon As String = String.Empty
            Me.DisplayLatLon(ptll, Datum.WGS84, strLat, strLon)
            Me.txtGoogleMapLat.Text = strLat
            Me.txtGoogleMapLon.Text = strLon
        End If
    End Sub

    ''' <summary>
    ''' Replaces the "Hit" marker. The loop removes only the first match and exits at once, so the
    ''' forward index stays valid. With isDraw, the marker is a 16x16 point icon in a pie balloon
    ''' offset by (50,-50). Without it, no icon or title is set, but its point is still read by
    ''' SetBookMark and Map_MouseDoubleClick.
    ''' </summary>
    Private Sub CreateHitPoint(ByVal ptll As PointLL, Optional ByVal isDraw As Boolean = False)
        ' 既に存在していたら削除
        For i As Integer = 0 To Me._customList.Count - 1
            If DirectCast(Me._customList(i), BaseObject).ID = "Hit" Then
                Me._customList.RemoveAt(i)
                Exit For
            End If
        Next

        Dim textObject As New TextObject
        Dim icon As Image = Nothing
        textObject.ID = "Hit"
        textObject.Point = ptll

        If isDraw Then
            Dim iconAbs As String = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") + "Map_Point.ico"
            Using fsIcon As New System.IO.FileStream(iconAbs, System.IO.FileMode.Open, IO.FileAccess.Read)
                icon = DrawObject.DrawImage(Image.FromStream(fsIcon, False), 16, 16)
                fsIcon.Close()
            End Using
            textObject.Offset = New Point(50, -50)
            textObject.BallonStyle = BallonStyleEnum.DrawPie
            textObject.OriginStyle = OriginStyleEnum.IconPoint
            textObject.Icon = DirectCast(icon, Bitmap)
            textObject.IconZoom = IconZoomLevelEnum.None
        Else
            ' 透明
            textObject.BallonStyle = BallonStyleEnum.DrawText
            textObject.OriginStyle = OriginStyleEnum.Pixcel
        End If

        Me.AddCustomObject(textObject)
        ' Focus returns to the map so that it receives wheel and key input after the marker is
        ' added.
        Me.altalioMap.Focus()
    End Sub

    ''' <summary>
    ''' Places the Google Map marker. It removes the first existing "GoogleMap" object and builds a
    ''' new one at the icon-adjusted point, titled with the Google Map text box. It uses
    ''' Map_Google.ico at 32x32 when the Google Map icon option is checked, otherwise a text
    ''' balloon.
    ''' </summary>
    Private Sub CreateGoogleMapIcon(ByVal ptll As PointLL)
        ' 既に存在していたら削除
        For i As Integer = 0 To Me._customList.Count - 1
            If DirectCast(Me._customList(i), BaseObject).ID = "GoogleMap" Then
                Me._customList.RemoveAt(i)
                Exit For
            End If
        Next
        ' 生成処理
        Dim textObject As New TextObject

        textObject.ID = "GoogleMap"
        textObject.pen = New Pen(Brushes.Blue)
        textObject.brush = Brushes.White
        textObject.TextColor = Color.Black
        textObject.Point = Me.GetIconPointLL(ptll, IconType.GoogleMap)
        textObject.Title = Me.txtGoogleMapText.Text
        textObject.TitleFont = New Font("MS UI Gothic", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        textObject.OriginStyle = OriginStyleEnum.IconPoint
        textObject.IconZoom = IconZoomLevelEnum.Magnify

        textObject.Offset = Me.GetTextObjectOffset(textObject.Title, IconType.GoogleMap)
        If Me.tsmiGoogleMapIcon.Checked = True Then
            Dim iconAbs As String = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") + "Map_Google.ico"
            Dim icon As Image
            Using fsIcon As New System.IO.FileStream(iconAbs, System.IO.FileMode.Open, IO.FileAccess.Read)
                icon = DrawObject.DrawImage(Image.FromStream(fsIcon, False), 32, 32)
                fsIcon.Close()
            End Using
            textObject.Icon = DirectCast(icon, Bitmap)
            textObject.BallonStyle = BallonStyleEnum.Icon
        Else
            textObject.Icon = Nothing
            textObject.BallonStyle = BallonStyleEnum.DrawText
        End If
        Me.AddCustomObject(textObject)
    End Sub

    ''' <summary>
    ''' Turns the "Hit" marker into a pin. Unlike the double-click handler, it uses the last "Hit"
    ''' in the list, and does nothing when there is none.
    ''' </summary>
    Private Sub SetBookMark()
        Dim ptll As PointLL = Nothing
        For Each custom As BaseObject In Me._customList
            ' クールアニメーションの為、ユーザー定義IDが"Hit"の場合はブックマーク処理
            If custom.ID = "Hit" Then
                ptll = DirectCast(custom, TextObject).Point
            End If
        Next
        If ptll IsNot Nothing Then Me.CreatePinPoint(ptll)
    End Sub

#End Region

#Region " 描画関連 "

    ''' <summary>
    ''' Each overlay addition goes through here, so the map is handed the full current list after
    ''' every addition.
    ''' </summary>
    Private Sub AddCustomObject(ByVal obj As BaseObject)
        Me._customList.Add(obj)
        altalioMap.SetCustomData(Me._customList, False)
    End Sub

    ''' <summary>
    ''' Removes every overlay except those whose ID starts with "LocalInfo" or equals "GoogleMap",
    ''' walking backward so that removals do not skip entries. The pin, the "Hit" marker and other
    ''' drawn objects go. It then resets the rectangle state, the rectangle's coordinate text boxes,
    ''' the corner list and the polyline points, and pushes the reduced list to the map.
    ''' </summary>
    Private Sub ClearDrawGraphics()
        For i As Integer = Me._customList.Count - 1 To 0 Step -1

            If Not DirectCast(Me._customList(i), BaseObject).ID.StartsWith("LocalInfo") And Not (DirectCast(Me._customList(i), BaseObject).ID = "GoogleMap") Then
                Me._customList.RemoveAt(i)
            End If
        Next

        ' 現在の矩形情報をクリア
        Me.RectState = RectangleState.None
        Me._utxtX.Text = String.Empty
        Me._utxtY.Text = String.Empty
        Me._utxtWidth.Text = String.Empty
        Me._utxtHeight.Text = String.Empty
        Me._rectLatLonList.Clear()

        ' 折れ線クリア
        Me._polylinePointList.Clear()

        altalioMap.SetCustomData(Me._customList, False)

    End Sub

#End Region

#End Region

#Region " 吹き出しアイコン表示 "

    ''' <summary>
    ''' Toggles icon display for one overlay kind. Either the menu item or its drop-down twin
    ''' selects the same pair, overlay ID prefix and icon file. tsmi is then reassigned to the menu
    ''' item, so both menus are toggled and the check state read below comes from one place.
    ''' </summary>
    Private Sub ShowIconTextObject(ByVal tsmi As ToolStripMenuItem)
        Dim tsmiSub As ToolStripMenuItem = Nothing
        Dim overlayID As String = String.Empty
        Dim iconAbsolutePath As String = String.Empty
        Select Case True
            Case tsmi Is Me.tsmiBookmarkIcon, tsmi Is Me.dropBookmarkIcon
                tsmi = Me.tsmiBookmarkIcon
                tsmiSub = Me.dropBookmarkIcon
                overlayID = "PinPoint"
                iconAbsolutePath = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") + "Map_Icon.ico"
            Case tsmi Is Me.tsmiGoogleMapIcon, tsmi Is Me.dropGoogleMapIcon
                tsmi = Me.tsmiGoogleMapIcon
                tsmiSub = Me.dropGoogleMapIcon
                overlayID = "GoogleMap"
                iconAbsolutePath = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") + "Map_Google.ico"
        End Select

        ' Only the item equal to the chosen one has its check mark flipped. The drop-down loop
        ' does the same for its twin, keeping both menus in step.
        For Each tsmenu As ToolStripMenuItem In Me.tsmiShowIcon.DropDownItems
            ' メニューを選択したらチェックマークを入れる
            If TypeOf tsmenu Is ToolStripMenuItem Then
                If tsmenu.Equals(tsmi) = True AndAlso tsmenu.Checked = False Then
                    tsmenu.Checked = True
                ElseIf tsmenu.Equals(tsmi) = True AndAlso tsmenu.Checked = True Then
                    tsmenu.Checked = False
                End If
            End If
        Next
        For Each tsmenu As ToolStripMenuItem In Me.dropShowIcon.DropDownItems
            ' メニューを選択したらチェックマークを入れる
            If TypeOf tsmenu Is ToolStripMenuItem Then
                If tsmenu.Equals(tsmiSub) = True AndAlso tsmenu.Checked = False Then
                    tsmenu.Checked = True
                ElseIf tsmenu.Equals(tsmiSub) = True AndAlso tsmenu.Checked = True Then
                    tsmenu.Checked = False
                End If
            End If
        Next

        ' Every object whose ID starts with the prefix is switched. When checked, it loads the
        ' 32x32 icon and uses the Icon balloon style; when unchecked, it clears the icon and falls
        ' back to DrawText. The list is then resubmitted so the map redraws.
        For Each custom As BaseObject In Me._customList
            If custom.ID.StartsWith(overlayID) AndAlso tsmi.Checked = True Then

                DirectCast(custom, TextObject).BallonStyle = BallonStyleEnum.Icon
                Using fsIcon As New System.IO.FileStream(iconAbsolutePath, System.IO.FileMode.Open, IO.FileAccess.Read)
                    ' DrawObject.DrawImageを実行しないと透過状態にならない
                    DirectCast(custom, TextObject).Icon = DirectCast(DrawObject.DrawImage(Image.FromStream(fsIcon, False), 32, 32), Bitmap)
                    DirectCast(custom, TextObject).BallonStyle = BallonStyleEnum.Icon
                    fsIcon.Close()
                End Using
            ElseIf custom.ID.StartsWith(overlayID) AndAlso tsmi.Checked = False Then
                DirectCast(custom, TextObject).Icon = Nothing
                DirectCast(custom, TextObject).BallonStyle = BallonStyleEnum.DrawText
            End If
        Next
        Me.altalioMap.SetCustomData(_customList, False)
    End Sub

#End Region

End Class
