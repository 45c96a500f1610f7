' Manages the map form's drawn overlays: a selection rectangle, a measured polyline with start and
' end markers, alignment menus for text labels, and the export of a map image. The shared list
' _customList holds every overlay object, each keyed by an ID string such as "Rectangle",
' "PolyLine", "StartPoint" or "EndPoint". Each builder first removes its earlier object by that ID
' and then adds the new one through AddCustomObject, so each ID keeps one current object. The
' clear routines instead push the list back to the map with SetCustomData. _rectLatLonList holds
' the rectangle's two corners in lat/lon, and _polylinePointList holds polyline points whose Valid
' or Invalid status drives undo, redo and the measured distance.
Option Explicit On

Imports MpgCustom
Imports System.IO
Imports System.Drawing.Drawing2D
Imports MpgCommon

Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles a click on an alignment item from either the menu strip or the matching dropdown.
    ''' The Select Case maps whichever copy was clicked to its canonical menu item, its dropdown
    ''' twin, both parents, the icon kind and the ID prefix of the objects to update.
    ''' </summary>
    Private Sub AlterTextAlignTextObject(ByVal tsmi As ToolStripMenuItem)

        Dim tsmiDrop As ToolStripMenuItem = Nothing
        Dim idPrefix As String = String.Empty
        Dim tsmiParent As ToolStripMenuItem = Nothing
        Dim tsmiParentDrop As ToolStripMenuItem = Nothing

        Dim iconKind As IconType

        Select Case True

            Case tsmi Is tsmiBookmarkTextAlignRight, tsmi Is dropBookmarkTextAlignRight
                tsmi = tsmiBookmarkTextAlignRight
                tsmiDrop = dropBookmarkTextAlignRight
                tsmiParent = tsmiBookmarkTextAlign
                tsmiParentDrop = dropBookmarkTextAlign
                iconKind = IconType.Pin
                idPrefix = "PinPoint"
            Case tsmi Is tsmiBookmarkTextAlignLeft, tsmi Is dropBookmarkTextAlignLeft
                tsmi = tsmiBookmarkTextAlignLeft
                tsmiDrop = dropBookmarkTextAlignLeft
                tsmiParent = tsmiBookmarkTextAlign
                tsmiParentDrop = dropBookmarkTextAlign
                iconKind = IconType.Pin
                idPrefix = "PinPoint"
            Case tsmi Is tsmiBookmarkTextAlignTop, tsmi Is dropBookmarkTextAlignTop
                tsmi = tsmiBookmarkTextAlignTop
                tsmiDrop = dropBookmarkTextAlignTop
                tsmiParent = tsmiBookmarkTextAlign
                tsmiParentDrop = dropBookmarkTextAlign
                iconKind = IconType.Pin
                idPrefix = "PinPoint"
            Case tsmi Is tsmiBookmarkTextAlignBottom, tsmi Is dropBookmarkTextAlignBottom
                tsmi = tsmiBookmarkTextAlignBottom
                tsmiDrop = dropBookmarkTextAlignBottom
                tsmiParent = tsmiBookmarkTextAlign
                tsmiParentDrop = dropBookmarkTextAlign
                iconKind = IconType.Pin
                idPrefix = "PinPoint"

            Case tsmi Is tsmiGoogleMapTextAlignRight, tsmi Is dropGoogleMapTextAlignRight
                tsmi = tsmiGoogleMapTextAlignRight
                tsmiDrop = dropGoogleMapTextAlignRight
                tsmiParent = tsmiGoogleMapTextAlign
                tsmiParentDrop = dropGoogleMapTextAlign
                iconKind = IconType.GoogleMap
                idPrefix = "GoogleMap"
            Case tsmi Is tsmiGoogleMapTextAlignLeft, tsmi Is dropGoogleMapTextAlignLeft
                tsmi = tsmiGoogleMapTextAlignLeft
                tsmiDrop = dropGoogleMapTextAlignLeft
                tsmiParent = tsmiGoogleMapTextAlign
                tsmiParentDrop = dropGoogleMapTextAlign
                iconKind = IconType.GoogleMap
                idPrefix = "GoogleMap"
            Case tsmi Is tsmiGoogleMapTextAlignTop, tsmi Is dropGoogleMapTextAlignTop
                tsmi = tsmiGoogleMapTextAlignTop
                tsmiDrop = dropGoogleMapTextAlignTop
                tsmiParent = tsmiGoogleMapTextAlign
                tsmiParentDrop = dropGoogleMapTextAlign
                iconKind = IconType.GoogleMap
                idPrefix = "GoogleMap"
            Case tsmi Is tsmiGoogleMapTextAlignBottom, tsmi Is dropGoogleMapTextAlignBottom
                tsmi = tsmiGoogleMapTextAlignBottom
                tsmiDrop = dropGoogleMapTextAlignBottom
                tsmiParent = tsmiGoogleMapTextAlign
                tsmiParentDrop = dropGoogleMapTextAlign
                iconKind = IconType.GoogleMap
                idPrefix = "GoogleMap"

            Case tsmi Is tsmiDistanceTextAlignRight, tsmi Is dropDistanceTextAlignRight
                tsmi = tsmiDistanceTextAlignRight
                tsmiDrop = dropDistanceTextAlignRight
                tsmiParent = tsmiDistanceTextAlign
                tsmiParentDrop = dropDistanceTextAlign
                iconKind = IconType.PolyLine
                idPrefix = "EndPoint"
            Case tsmi Is tsmiDistanceTextAlignLeft, tsmi Is dropDistanceTextAlignLeft
                tsmi = tsmiDistanceTextAlignLeft
                tsmiDrop = dropDistanceTextAlignLeft
                tsmiParent = tsmiDistanceTextAlign
                tsmiParentDrop = dropDistanceTextAlign
                iconKind = IconType.PolyLine
                idPrefix = "EndPoint"
            Case tsmi Is tsmiDistanceTextAlignTop, tsmi Is dropDistanceTextAlignTop
                tsmi = tsmiDistanceTextAlignTop
                tsmiDrop = dropDistanceTextAlignTop
                tsmiParent = tsmiDistanceTextAlign
                tsmiParentDrop = dropDistanceTextAlign
                iconKind = IconType.PolyLine
                idPrefix = "EndPoint"
            Case tsmi Is tsmiDistanceTextAlignBottom, tsmi Is dropDistanceTextAlignBottom
                tsmi = tsmiDistanceTextAlignBottom
                tsmiDrop = dropDistanceTextAlignBottom
                tsmiParent = tsmiDistanceTextAlign
                tsmiParentDrop = dropDistanceTextAlign
                iconKind = IconType.PolyLine
                idPrefix = "EndPoint"
        End Select

        ' The clicked item is toggled and its siblings are unchecked, so at most one alignment per
        ' group is checked. Clicking the item that is already checked leaves the group with none
        ' checked.
        For Each currentItem As ToolStripMenuItem In tsmiParent.DropDownItems
            If TypeOf currentItem Is ToolStripMenuItem Then
                If currentItem.Equals(tsmi) Then
                    If Not currentItem.Checked Then
                        currentItem.Checked = True
                    ElseIf currentItem.Checked Then
                        currentItem.Checked = False
                    End If
                Else
                    currentItem.Checked = False
                End If
            End If
        Next

        ' Repeats the same toggle on the dropdown copy, so the two menus always show the same
        ' state whichever one the user clicked.
        For Each currentDropItem As ToolStripMenuItem In tsmiParentDrop.DropDownItems
            If TypeOf currentDropItem Is ToolStripMenuItem Then
                If currentDropItem.Equals(tsmiDrop) Then
                    If Not currentDropItem.Checked Then
                        currentDropItem.Checked = True
                    ElseIf currentDropItem.Checked Then
                        currentDropItem.Checked = False
                    End If
                Else
                    currentDropItem.Checked = False
                End If
            End If
        Next

        ' Offsets are recomputed only after both menus are updated. Every object whose ID starts
        ' with the prefix gets a fresh offset from its title and the icon kind. For example,
        ' "EndPoint" matches the polyline's end label.
        For Each baseObj As BaseObject In _customList
            If baseObj.ID.StartsWith(idPrefix) Then
                ' Every object carrying the prefix is assumed to be a TextObject; any other type
                ' with such an ID would make this cast throw.
                Dim textObj As TextObject = CType(baseObj, TextObject)
                textObj.Offset = GetTextObjectOffset(textObj.Title, iconKind)
            End If
        Next

        ' Pushes the updated list so the map redraws the labels with their new offsets.
        Me.altalioMap.SetCustomData(_customList, False)

    End Sub

    ''' <summary>
    ''' Builds the overlay rectangle from the first two corners in _rectLatLonList and replaces any
    ''' earlier "Rectangle" object, so only one selection rectangle is shown.
    ''' </summary>
    Private Sub CreateRectangleObject()

        ' Only the first match is removed; Exit For also avoids indexing past the end of the list
        ' after RemoveAt shortens it.
        For intIndex As Integer = 0 To _customList.Count - 1

            If CType(_customList(intIndex), BaseObject).ID = "Rectangle" Then
                _customList.RemoveAt(intIndex)
                Exit For
            End If

        Next

        Dim rectObj As New RectangleObject
        rectObj.pen = New Pen(Brushes.Purple, 2)
        rectObj.Rect = New RectangleLL

        rectObj.ID = "Rectangle"

        ' Turns the two corners, whichever way the drag went, into a top-left origin with a
        ' non-negative size: X values 10 and 4 give X 4 and Width 6. This needs at least two
        ' points in _rectLatLonList.
        If _rectLatLonList(1).X < _rectLatLonList(0).X Then
            rectObj.Rect.X = _rectLatLonList(1).X
            rectObj.Rect.Width = _rectLatLonList(0).X - _rectLatLonList(1).X
        Else
            rectObj.Rect.X = _rectLatLonList(0).X
            rectObj.Rect.Width = _rectLatLonList(1).X - _rectLatLonList(0).X
        End If

        If _rectLatLonList(1).Y < _rectLatLonList(0).Y Then
            rectObj.Rect.Y = _rectLatLonList(1).Y
            rectObj.Rect.Height = _rectLatLonList(0).Y - _rectLatLonList(1).Y
        Else
            rectObj.Rect.Y = _rectLatLonList(0).Y
            rectObj.Rect.Height = _rectLatLonList(1).Y - _rectLatLonList(0).Y
        End If

        AddCustomObject(rectObj)

    End Sub

    ''' <summary>
    ''' Rebuilds the rectangle from the four pixel text boxes, and only when all four are filled.
    ''' For example, X=10, Y=20, Width=100, Height=50 gives pixel corners (10,20) and (110,70),
    ''' which are converted to lat/lon and stored as the two corners.
    ''' </summary>
    Private Sub AlterRectangleObject()

        If _utxtX.Text <> String.Empty AndAlso _
           _utxtY.Text <> String.Empty AndAlso _
           _utxtWidth.Text <> String.Empty AndAlso _
           _utxtHeight.Text <> String.Empty Then

            ' These are implicit String-to-Integer conversions, so text that is not numeric raises
            ' a conversion exception here.
            Dim x As Integer = _utxtX.Text
            Dim y As Integer = _utxtY.Text
            Dim rectWidth As Integer = _utxtWidth.Text
            Dim rectHeight As Integer = _utxtHeight.Text

            Dim x2 As Integer = x + rectWidth
            Dim y2 As Integer = y + rectHeight

            Dim startLatLon As PointLL() = ConvertLatLon(New Point() {New Point(x, y)})
            Dim endLatLon As PointLL() = ConvertLatLon(New Point() {New Point(x2, y2)})

            ' Replaces both corners so that CreateRectangleObject always reads exactly the new
            ' pair at indexes 0 and 1.
            _rectLatLonList.Clear()

            _rectLatLonList.Add(startLatLon(0))
            _rectLatLonList.Add(endLatLon(0))

            CreateRectangleObject()

            ' Writes the parsed integers back, so the boxes show the values that were actually
            ' used.
            _utxtX.Text = x.ToString
            _utxtY.Text = y.ToString
            _utxtWidth.Text = rectWidth.ToString
            _utxtHeight.Text = rectHeight.ToString

        End If

    End Sub

    ''' <summary>
    ''' Hit-tests a pixel position against eight border bands of the selection rectangle, sets a
    ''' matching resize cursor and returns the band index. It returns -1 when no band is hit or when
    ''' fewer than two corners exist.
    ''' </summary>
    Private Function GetTransformZone(ByVal x As Long, ByVal y As Long) As Long

        Dim zone As Long = -1
        If _rectLatLonList.Count >= 2 Then
            ' The corners are converted to pixels on each call, so the bands follow the map's
            ' current pan and zoom.
            Dim pixelPoint As Point() = Me.ConvertPixel(New PointLL() {_rectLatLonList(0)})
            Dim pixelPoint2 As Point() = Me.ConvertPixel(New PointLL() {_rectLatLonList(1)})
            Dim x1 As Long
            Dim x2 As Long
            Dim y1 As Long
            Dim y2 As Long
            Dim HitAreaSize As Long = 4
            ' The bands are measured from the first corner as top-left: 0, 1 and 2 run along the
            ' top edge (left corner, middle, right corner), 3 and 4 are the left and right edges,
            ' and 5, 6 and 7 run along the bottom. With corners (100,100) and (200,150), band 1
            ' spans X 104 to 196 and Y 100 to 104.
            For i As Integer = 0 To 7
                Select Case i
                    Case 0
                        x1 = pixelPoint(0).X
                        x2 = pixelPoint(0).X + HitAreaSize
                        y1 = pixelPoint(0).Y
                        y2 = pixelPoint(0).Y + HitAreaSize
                    Case 1
                        x1 = pixelPoint(0).X + HitAreaSize
                        x2 = pixelPoint2(0).X - HitAreaSize
                        y1 = pixelPoint(0).Y
                        y2 = pixelPoint(0).Y + HitAreaSize
                    Case 2
                        x1 = pixelPoint2(0).X - HitAreaSize
                        x2 = pixelPoint2(0).X
                        y1 = pixelPoint(0).Y
                        y2 = pixelPoint(0).Y + HitAreaSize
                    Case 3
                        x1 = pixelPoint(0).X
                        x2 = pixelPoint(0).X + HitAreaSize
                        y1 = pixelPoint(0).Y + HitAreaSize
                        y2 = pixelPoint2(0).Y - HitAreaSize
                    Case 4
                        x1 = pixelPoint2(0).X - HitAreaSize
                        x2 = pixelPoint2(0).X
                        y1 = pixelPoint(0).Y + HitAreaSize
                        y2 = pixelPoint2(0).Y - HitAreaSize
                    Case 5
                        x1 = pixelPoint(0).X
                        x2 = pixelPoint(0).X + HitAreaSize
                        y1 = pixelPoint2(0).Y - HitAreaSize
                        y2 = pixelPoint2(0).Y
                    Case 6
                        x1 = pixelPoint(0).X + HitAreaSize
                        x2 = pixelPoint2(0).X - HitAreaSize
                        y1 = pixelPoint2(0).Y - HitAreaSize
                        y2 = pixelPoint2(0).Y
                    Case 7
                        x1 = pixelPoint2(0).X - HitAreaSize
                        x2 = pixelPoint2(0).X
                        y1 = pixelPoint2(0).Y - HitAreaSize
                        y2 = pixelPoint2(0).Y
                End Select
                ' Bounds are inclusive and the first matching band wins, so a point on a shared
                ' boundary (X=104 in the example) reports the lower index.
                If x >= x1 And x <= x2 And _
                   y >= y1 And y <= y2 Then
                    zone = i
                    Exit For
                End If
            Next
            ' The corners get diagonal cursors, the top and bottom bands a vertical one, and the
            ' side bands a horizontal one.
            If zone > -1 Then
                Select Case zone
                    Case 0, 7
                        Me.Cursor = Cursors.SizeNWSE
                    Case 2, 5
                        Me.Cursor = Cursors.SizeNESW
                    Case 1, 6
                        Me.Cursor = Cursors.SizeNS
                    Case 3, 4
                        Me.Cursor = Cursors.SizeWE
                End Select
            Else
                ' With two corners present and no band hit, the cursor becomes the move cursor,
                ' whether the point lies inside or outside the rectangle.
                Me.Cursor = Cursors.SizeAll
            End If
        End If
        Return zone

    End Function

    ''' <summary>
    ''' Removes the rectangle overlay and resets all rectangle state (mode, text boxes, corners) so
    ''' that GetTransformZone and AddMapImage treat the selection as absent.
    ''' </summary>
    Private Sub ClearDrawRectangle()
        For intIndex As Integer = 0 To _customList.Count - 1

            If CType(_customList(intIndex), BaseObject).ID = "Rectangle" Then
                _customList.RemoveAt(intIndex)
                Exit For
            End If

        Next

        Me.RectState = RectangleState.None

        _utxtX.Text = String.Empty
        _utxtY.Text = String.Empty
        _utxtWidth.Text = String.Empty
        _utxtHeight.Text = String.Empty

        _rectLatLonList.Clear()

        Me.altalioMap.SetCustomData(_customList, False)

    End Sub

    ''' <summary>
    ''' Places the start marker icon at the polyline's first point and replaces any earlier
    ''' "StartPoint" object.
    ''' </summary>
    Private Sub CreatePolyLineStartPoint(ByVal ptll As PointLL)

        For intIndex As Integer = 0 To _customList.Count - 1

            If CType(_customList(intIndex), BaseObject).ID = "StartPoint" Then
                _customList.RemoveAt(intIndex)
                Exit For
            End If

        Next

        Dim startText As New TextObject

        Dim iconImage As Image
        Dim iconPath As String = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") & "Map_Start.ico"

        ' The icon is read from the map icon directory on every call; if the file is missing,
        ' opening the FileStream throws before any marker is added.
        Using fsPoint As New System.IO.FileStream(iconPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' The stream is left open until the image has been created from it and scaled to 32 by
            ' 32.
            iconImage = DrawObject.DrawImage(Image.FromStream(fsPoint, False), 32, 32)
            fsPoint.Close()
        End Using

        startText.ID = "StartPoint"

        startText.Point = ptll
        ' A fixed offset is used because this marker carries no title text to align.
        startText.Offset = New Point(50, -50)
        startText.BallonStyle = MpgCustomEnum.BallonStyleEnum.Off
        startText.OriginStyle = MpgCustomEnum.OriginStyleEnum.None
        startText.Icon = iconImage
        startText.IconZoom = MpgCustomEnum.IconZoomLevelEnum.Level16

        AddCustomObject(startText)

    End Sub

    ''' <summary>
    ''' The label text comes in as title and its offset is computed from it, so the alignment chosen
    ''' for the "EndPoint" group also applies to a newly drawn end marker.
    ''' </summary>
    Private Sub CreatePolyLineEndPoint(ByVal ptll As PointLL, ByRef title As String)

        ' As with the start marker, only one "EndPoint" object is kept.
        For intIndex As Integer = 0 To _customList.Count - 1

            If CType(_customList(intIndex), BaseObject).ID = "EndPoint" Then
                _customList.RemoveAt(intIndex)
                Exit For
            End If

        Next

        Dim endText As New TextObject

        Dim iconImage As Image
        Dim iconPath As String = Utils.AddBackslashEndsWith(SystemProperty.MapIconDir, "\") & "Map_Start.ico"

        Using fsPoint As New System.IO.FileStream(iconPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            iconImage = DrawObject.DrawImage(Image.FromStream(fsPoint, False), 32, 32)
            fsPoint.Close()
        End Using

        endText.ID = "EndPoint"
        endText.pen = New Pen(Brushes.Blue)
        endText.brush = Brushes.White
        endText.TextColor = Color.Black
        endText.Point = ptll
        endText.Title = title
        endText.TitleFont = New Font("MS UI Gothic", 12, FontStyle.Bold, GraphicsUnit.Pixel)
        endText.BallonStyle = MpgCustomEnum.BallonStyleEnum.None
        endText.OriginStyle = MpgCustomEnum.OriginStyleEnum.None
        endText.Icon = iconImage
        endText.IconZoom = MpgCustomEnum.IconZoomLevelEnum.Level16
        ' The offset is set last, after Title has been assigned, because it is derived from the
        ' title text.
        endText.Offset = GetTextObjectOffset(endText.Title, IconType.PolyLine)

        AddCustomObject(endText)

    End Sub

    ''' <summary>
    ''' Rebuilds the polyline from the points still marked Valid and then updates the markers. With
    ''' no valid points, the start marker is removed. With one valid point, the end marker is
    ''' dropped and a start marker is placed. With two or more, the end label shows the total
    ''' distance.
    ''' </summary>
    Private Sub CreatePolyLineObject()

        For intIndex As Integer = 0 To _customList.Count - 1

            If CType(_customList(intIndex), BaseObject).ID = "PolyLine" Then
                _customList.RemoveAt(intIndex)
                Exit For
            End If

        Next

        Dim poly As PolyLineObject
        Dim pointArray As PointLL()
        Dim pointarraypos As Integer
        Dim distance As Double
        Dim distanceStr As String
        pointArray = Nothing
        pointarraypos = 0
        ' The array grows one slot per valid point with ReDim Preserve. If no point is valid, it
        ' stays Nothing, which selects the final Else branch below.
        For Each pointInfo As PolyLineInfo In _polylinePointList
            If pointInfo.Status = PolyLineInfo.PointStatus.Valid Then
                ReDim Preserve pointArray(pointarraypos)
                pointArray(pointarraypos) = pointInfo.PointLL
                pointarraypos += 1
            End If
        Next
        poly = New PolyLineObject
        poly.ID = "PolyLine"
        poly.pen = New Pen(Brushes.DimGray, 2)
        poly.Points = pointArray

        If poly.Points IsNot Nothing Then
            AddCustomObject(poly)
            If pointArray.Count > 1 Then
                Dim startPointLL As PointLL = Nothing
                Dim endPointLL As PointLL = Nothing
                ' Sums the lengths of consecutive segments. For example, segments of 600 m and 700
                ' m give 1300, which is shown as "1.3km" with 1300 \ 80 = 16 minutes.
                For positionIndex As Integer = 0 To pointArray.Count - 1
                    If positionIndex = 0 Then
                        startPointLL = pointArray(positionIndex)
                    Else
                        endPointLL = pointArray(positionIndex)
                        distance += Me.altalioMap.CalcDistance(startPointLL, endPointLL)
                        startPointLL = pointArray(positionIndex)
                    End If
                Next
                ' The unit switches only above 1000, so exactly 1000 is shown as "1000.0m".
                If distance > 1000 Then
                    distanceStr = Format(distance / 1000, "0.0") & "km"
                Else
                    distanceStr = Format(distance, "0.0") & "m"
                End If
                '80m/min
                distanceStr = "距離：" & distanceStr & " 徒歩でおよそ" & CStr(CLng(distance) \ 80) & "分"
                Logger.LogWrite(distanceStr, Logger.MessageType.Debug, Nothing)
                ' The label goes on the last valid point. Any earlier StartPoint is left in the
                ' list here, so it stays on the first point.
                Me.CreatePolyLineEndPoint(pointArray(pointArray.Count - 1), distanceStr)
            Else
                For customIndex As Integer = 0 To _customList.Count - 1
                    If CType(_customList(customIndex), BaseObject).ID = "EndPoint" Then
                        _customList.RemoveAt(customIndex)
                        Me.altalioMap.SetCustomData(_customList, False)
                        Exit For
                    End If
                Next
                Me.CreatePolyLineStartPoint(pointArray(0))
            End If

        Else
            For customIndex As Integer = 0 To _customList.Count - 1
                If CType(_customList(customIndex), BaseObject).ID = "StartPoint" Then
                    _customList.RemoveAt(customIndex)
                    Me.altalioMap.SetCustomData(_customList, False)
                    Exit For
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Undo marks the highest-index valid point Invalid and then redraws. Redo is enabled because
    ''' there is now something to restore.
    ''' </summary>
    Private Sub PolyLinePointUndo()

        For intIndex As Integer = _polylinePointList.Count - 1 To 0 Step -1
            If _polylinePointList(intIndex).Status = PolyLineInfo.PointStatus.Valid Then
                'valid解消
                _polylinePointList(intIndex).Status = PolyLineInfo.PointStatus.Invalid
                Me.tsbRedo.Enabled = True
                Exit For
            End If
        Next

        ' Undo is disabled only when no valid point remains.
        Dim validCount As Integer = _polylinePointList.Where(Function(pl) pl.Status = PolyLineInfo.PointStatus.Valid).Count

        If validCount = 0 Then
            Me.tsbUndo.Enabled = False
        End If

        Me.CreatePolyLineObject()

    End Sub

    ''' <summary>
    ''' Redo revives the lowest-index invalid point, while undo retires the highest-index valid one.
    ''' The two reverse each other when the valid points come before the invalid ones in the list.
    ''' </summary>
    Private Sub PolyLinePointRedo()

        For intIndex As Integer = 0 To _polylinePointList.Count - 1
            If _polylinePointList(intIndex).Status = PolyLineInfo.PointStatus.Invalid Then
                _polylinePointList(intIndex).Status = PolyLineInfo.PointStatus.Valid
                Me.tsbUndo.Enabled = True
                Exit For
            End If
        Next

        ' Redo is disabled once no invalid point is left to restore.
        Dim invalidCount As Integer = _polylinePointList.Where(Function(pl) pl.Status = PolyLineInfo.PointStatus.Invalid).Count

        If invalidCount = 0 Then
            Me.tsbRedo.Enabled = False
        End If

        Me.CreatePolyLineObject()

    End Sub

    ''' <summary>
    ''' Walks backward so that RemoveAt does not shift unvisited entries; this lets every polyline,
    ''' start and end object be removed in one pass.
    ''' </summary>
    Private Sub ClearDrawPolyLine()

        For intIndex As Integer = _customList.Count - 1 To 0 Step -1
            If CType(_customList(intIndex), BaseObject).ID = "PolyLine" Or _
               CType(_customList(intIndex), BaseObject).ID = "StartPoint" Or _
               CType(_customList(intIndex), BaseObject).ID = "EndPoint" Then
                _customList.RemoveAt(intIndex)
            End If
        Next

        ' Emptying the point list also discards the points kept for redo, which is why both
        ' buttons are disabled.
        _polylinePointList.Clear()
        Me.tsbUndo.Enabled = False
        Me.tsbRedo.Enabled = False

        Me.altalioMap.SetCustomData(_customList, False)

    End Sub

    ''' <summary>
    ''' Prints the map to a JPEG and closes the form. It uses the selection rectangle's pixel size
    ''' when two corners exist and the whole map control's size otherwise.
    ''' </summary>
    Private Sub AddMapImage()

        Dim img As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Dim imageWidth, imageHeight As Integer
        Dim pixelPoint As Point()
        Dim pixelPoint2 As Point()

        If _rectLatLonList.Count = 2 Then
            pixelPoint = Me.ConvertPixel(New PointLL() {_rectLatLonList(0)})
            pixelPoint2 = Me.ConvertPixel(New PointLL() {_rectLatLonList(1)})
            ' Math.Abs makes the size independent of drag direction. Corners at pixel X 300 and
            ' 100 give a width of 200.
            imageWidth = Math.Abs(pixelPoint(0).X - pixelPoint2(0).X)
            imageHeight = Math.Abs(pixelPoint(0).Y - pixelPoint2(0).Y)

        Else

            imageWidth = Me.altalioMap.Width
            imageHeight = Me.altalioMap.Height

        End If

        ' Sizes outside 1 to 4096 pixels show a warning and return, leaving the overlays and the
        ' form unchanged.
        If imageWidth > 4096 OrElse imageHeight > 4096 Then
            MessageBox.Show("矩形の範囲は4096ピクセル以下で選択してください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        ElseIf imageWidth < 1 OrElse imageHeight < 1 Then
            MessageBox.Show("矩形の範囲は1ピクセル以上で選択してください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Removes the rectangle and "Hit" overlays, going backward to remove every match, so
        ' neither is drawn into the exported image.
        For intIndex As Integer = _customList.Count - 1 To 0 Step -1

            If CType(_customList(intIndex), BaseObject).ID = "Rectangle" Or CType(_customList(intIndex), BaseObject).ID = "Hit" Then
                _customList.RemoveAt(intIndex)
            End If

        Next

        Me.altalioMap.SetCustomData(_customList)

        If _rectLatLonList.Count = 2 Then

            ' Centers the map on the corners' midpoint before printing. Corners with X 100 and 300
            ' give a center X of 200. The image size was already computed from the pixel positions
            ' before the recentering.
            Me.altalioMap.MapCenter = New PointLL(CInt((_rectLatLonList(0).X + _rectLatLonList(1).X) / 2), CInt((_rectLatLonList(0).Y + _rectLatLonList(1).Y) / 2))
            Me.altalioMap.RePaint()

        End If

        ' The bitmap and graphics are released in the Finally block even if printing or saving
        ' throws. In that case, Me.Close is not reached and the form stays open.
        img = New Bitmap(imageWidth, imageHeight)
        g = Graphics.FromImage(img)

        Try
            Me.altalioMap.MapPrint(g, New Rectangle(0, 0, imageWidth, imageHeight), New PointF(1, 1))
            ' Saved through a FileStream: under Mono only managed file access maps the backslashes.
            Using fsImage As New System.IO.FileStream(Utils.AddBackslashEndsWith(SystemProperty.MapImageDir, "\") & CommandLineControl.cmbInfo.StockNumber & "p9.jpg", System.IO.FileMode.Create)
                img.Save(fsImage, Imaging.ImageFormat.Jpeg)
            End Using
        Finally
            g.Dispose()
            g = Nothing
            img.Dispose()
            img = Nothing
        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Toggles the sidebar panel and keeps the menu item and toolbar button checks in step with
    ''' whether the panel is visible.
    ''' </summary>
    Private Sub ShowSidebar()
        If Not SplitContainer2.Panel2Collapsed Then
            SplitContainer2.Panel2Collapsed = True
            Me.tsmiSidebar.Checked = False
            Me.tsbSidebar.Checked = False
        Else
            SplitContainer2.Panel2Collapsed = False
            Me.tsmiSidebar.Checked = True
            Me.tsbSidebar.Checked = True
        End If
    End Sub


End Class
