''' <summary>
''' Jobs 4-14: the map window, opened the way the program starts it.
''' </summary>
Public Class MapTests

    <Fact>
    Public Sub StartUpSearchCentresTheMapWithPinLabelAndStatus()
        ' OpenMain starts the program with Harness.Sample and returns only once tsbFindAddress is
        ' enabled again, so the start-up address search has finished before any assertion runs.
        Dim form As frmAltalio = OpenMain()
        Try
            Dim pin As MpgCustom.TextObject = TextObjectOf(form, "PinPoint")
            ' The title comes from the /sn:1001 argument of Sample, and the status address joins
            ' /a1 and /a2 with nothing between them.
            Assert.Equal("物件番号：1001", pin.Title)
            Assert.Equal("東京都千代田区丸の内一丁目9-1", form.statusAddress.Text)
            Assert.StartsWith("緯度：35.6812", form.statusLat.Text)
            Assert.StartsWith("経度：139.767", form.statusLon.Text)
            ' Same, not Equal: the stub's MapCenter getter hands back the very PointLL it was
            ' given, so this proves the form set its own _addressLatLon object as the centre
            ' rather than a copy.
            Assert.Same(GetPrivate(form, "_addressLatLon"), form.altalioMap.MapCenter)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SeveralMatchesAreListedAndAChoiceRecentres()
        Dim listed As String() = Nothing
        Dim onUiThread As Boolean
        Dim form As frmAltalio = Nothing
        ' The start-up search for this address has two matches and opens frmAddressList modally
        ' inside OpenMain, so OpenMain runs under Answer; otherwise the test would hang on the
        ' box.
        Answer(Sub() form = OpenMain(args:={"/sn:1001", "/a1:府中市", "/a2:1", "/un:demo"}),
               handle:=Sub(f)
                           If TypeOf f Is frmAddressList Then listed = DirectCast(f, frmAddressList).listAddress.Items.Cast(Of String)().ToArray()
                           ' InvokeRequired is false only on the thread that owns the window, so
                           ' this records whether the list was shown on the UI thread even though
                           ' the search may run elsewhere.
                           onUiThread = Not f.InvokeRequired
                           ' Answer requires that a given handler close the box itself; the timer
                           ' has already stopped, so no later box would be answered.
                           f.Close()
                       End Sub)
        Try
            Assert.Equal({"東京都府中市", "広島県府中市"}, listed)
            Assert.True(onUiThread)
            form.tstFindAddress.Text = "府中市"
            ' The click and the Pump both go inside the action, so the timer's ticks, driven by
            ' the DoEvents calls in Pump, can find the list box that the search opens after it
            ' finishes.
            Answer(Sub()
                       form.tsbFindAddress.PerformClick()
                       Pump(Function() form.tsbFindAddress.Enabled)
                   End Sub,
                   handle:=Sub(f)
                               Dim list As frmAddressList = DirectCast(f, frmAddressList)
                               Assert.Equal({"東京都府中市", "広島県府中市"}, list.listAddress.Items.Cast(Of String)())
                               list.listAddress.SelectedIndex = 1
                               ' Setting SelectedIndex does not raise Click, so the form's private
                               ' handler is called directly to act as the user's choice of the
                               ' second entry.
                               CallPrivate(list, "listAddress_Click", list.listAddress, EventArgs.Empty)
                               ' Ticking the list's centre-mark box must reach both the map's
                               ' CenterMarker and the menu check, as the two asserts below
                               ' require.
                               list.chkCenterMark.Checked = True
                               list.btnClose.PerformClick()
                           End Sub)
            Assert.True(form.altalioMap.CenterMarker)
            Assert.True(form.tsmiCenterMark.Checked)
            ' Map units are milliseconds of arc, so dividing by 3,600,000 gives degrees; both
            ' ranges fit only the second entry chosen above.
            Assert.InRange(form.altalioMap.MapCenter.Y / 3600000.0, 34.56, 34.58)
            Assert.InRange(form.altalioMap.MapCenter.X / 3600000.0, 133.23, 133.25)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FindAddressShowsTheMatchLevelAndTheHitMarker()
        Dim form As frmAltalio = OpenMain()
        Try
            form.tsmiFindAddress.PerformClick()
            AssertInView(form, form.tstFindAddress.TextBox, 450)
            form.tstFindAddress.Text = "東京都千代田区丸の内"
            ' The KeyDown handler is called directly with Enter to cover the keyboard path; the
            ' Pump waits for the search to end, just as after a click.
            CallPrivate(form, "tstFindAddress_KeyDown", form.tstFindAddress, New KeyEventArgs(Keys.Enter))
            Pump(Function() form.tsbFindAddress.Enabled)
            Assert.Contains("検索結果：大字レベル", form.lblFindAddressLevel.Text)
            Assert.False(form.SplitContainer5.Panel2Collapsed)
            Assert.NotNull(TextObjectOf(form, "Hit").Icon)
            CallPrivate(form, "lblFindAddressLevel_Click", form.lblFindAddressLevel, EventArgs.Empty)
            Assert.True(form.SplitContainer5.Panel2Collapsed)

            form.tstFindAddress.Text = "存在しない町"
            ' Answer returns the MessageBox text, so an address with no match must end in this
            ' message box rather than an empty result.
            Assert.Equal("住所検索に失敗しました。", Answer(Sub()
                                                          form.tsbFindAddress.PerformClick()
                                                          Pump(Function() form.tsbFindAddress.Enabled)
                                                      End Sub))
            form.altalioMap.MapPath = "none"
            ' There is no Pump here, yet the button must be enabled right after Answer returns, so
            ' a failure through MapPath has to show its box and restore the button before the
            ' click returns.
            Assert.Equal("住所検索に失敗しました。", Answer(Sub() form.tsbFindAddress.PerformClick()))
            Assert.True(form.tsbFindAddress.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MoveToLatLonMovesTheMapOrWarns()
        Dim form As frmAltalio = OpenMain()
        Try
            form.tsmiMovePoint.PerformClick()
            AssertInView(form, Box(form, "_utxtLat"), 120)
            AssertInView(form, Box(form, "_utxtLon"), 120)
            Box(form, "_utxtLat").Text = "35.689592"
            Box(form, "_utxtLon").Text = "139.691717"
            form.tsbMoveLL.PerformClick()
            Dim hit As MpgCommon.PointLL = TextObjectOf(form, "Hit").Point
            Assert.Equal(hit.X, form.altalioMap.MapCenter.X)
            Assert.Equal(hit.Y, form.altalioMap.MapCenter.Y)
            ' The stub ignores the path given to GetInstance. Turning the stored hit from the
            ' Tokyo datum into JGD2000 must give back the typed latitude, 35.689592, inside the
            ' band; so the form treats typed values as JGD2000 and stores Tokyo-datum points.
            Dim jgd As MpgCommon.PointLL = MpgTransform.Tky2Jgd.GetInstance("latest").ToJgd(hit)
            Assert.InRange(jgd.Y / 3600000.0, 35.68958, 35.68961)

            Box(form, "_utxtLat").Text = "abc"
            ' A latitude that is not a number must give the warning box and no move.
            Assert.Equal("緯度経度情報が不正です。", Answer(Sub() form.tsbMoveLL.PerformClick()))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PanModeClickDragPointerAndScales()
        Dim form As frmAltalio = OpenMain()
        Try
            Mouse(form, "Down", 100, 80)
            ' A plain left press in the default mode puts the Hit object at the pressed pixel.
            ' Convert rounds with Point.Round, so the pixel comes back exactly.
            Assert.Equal(New Point(100, 80), form.altalioMap.Convert({TextObjectOf(form, "Hit").Point})(0))
            Cursor.Position = form.altalioMap.PointToScreen(New Point(100, 80))
            ' The cursor is placed over the same pixel first, and the move is sent with no button,
            ' so it only updates the status bar and does not drag.
            Mouse(form, "Move", 100, 80, MouseButtons.None)
            Assert.Equal("緯度：" & form.txtGoogleMapLat.Text & "度", form.statusLat.Text)
            Assert.Equal("経度：" & form.txtGoogleMapLon.Text & "度", form.statusLon.Text)

            Dim grabbed As MpgCommon.PointLL = At(form, 100, 80)
            Mouse(form, "Move", 160, 120)
            ' The stub pans by moving the centre to the pixel at (w/2 − 160 + 100, h/2 − 120 +
            ' 80), a shift of (−60, −40). The point grabbed at (100,80) therefore lands at
            ' (160,120), since the rounding in ToLL stays below a pixel.
            Assert.Equal(New Point(160, 120), form.altalioMap.Convert({grabbed})(0))

            ' Mouse sends a wheel delta of −120 to the map's OnMouseWheel, which also raises
            ' MouseWheel, so the form's handling of the event runs as well before the status text
            ' is read.
            Mouse(form, "Wheel", 10, 10, MouseButtons.None)
            Assert.Equal("縮尺：1/2,000", form.statusScale.Text)
            form.status500000.PerformClick()
            ' 500,000 is also the largest scale the stub's wheel will reach.
            Assert.Equal(500000, form.altalioMap.MapScale)
            Assert.Equal("縮尺：1/500,000", form.statusScale.Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SelectAreaDrawsMovesResizesEditsAndClears()
        Dim form As frmAltalio = OpenMain()
        Try
            form.tsbSelectArea.PerformClick()
            Mouse(form, "Down", 100, 100)
            Mouse(form, "Move", 200, 150)
            Mouse(form, "Up", 200, 150)
            ' A drag from (100,100) to (200,150) gives the top-left corner and a size of 200 − 100
            ' by 150 − 100.
            Assert.Equal({"100", "100", "100", "50"}, {Box(form, "_utxtX").Text, Box(form, "_utxtY").Text, Box(form, "_utxtWidth").Text, Box(form, "_utxtHeight").Text})
            For Each name As String In {"_utxtX", "_utxtY", "_utxtWidth", "_utxtHeight"}
                AssertInView(form, Box(form, name), 40)
            Next

            ' The buttonless move to a point inside the rectangle comes first, so the following
            ' press starts a move of the whole area; the drag of (+10, +10) shifts X and Y and
            ' keeps the size.
            Mouse(form, "Move", 150, 120, MouseButtons.None)
            Mouse(form, "Down", 150, 120)
            Mouse(form, "Move", 160, 130)
            Mouse(form, "Up", 160, 130)
            Assert.Equal({"110", "110", "100", "50"}, {Box(form, "_utxtX").Text, Box(form, "_utxtY").Text, Box(form, "_utxtWidth").Text, Box(form, "_utxtHeight").Text})

            ' (208,135) lies 2 pixels inside the right edge at 110 + 100 = 210. Dragging to 228
            ' sets that edge to the cursor, so the width becomes 228 − 110 = 118, not 100 + 20.
            Mouse(form, "Move", 208, 135, MouseButtons.None)
            Mouse(form, "Down", 208, 135)
            Mouse(form, "Move", 228, 135)
            Mouse(form, "Up", 228, 135)
            Assert.Equal({"110", "110", "118", "50"}, {Box(form, "_utxtX").Text, Box(form, "_utxtY").Text, Box(form, "_utxtWidth").Text, Box(form, "_utxtHeight").Text})

            SetArea(form, "010", "110", "30", "50")
            Dim rect As MpgCommon.RectangleLL = DirectCast(Objects(form, "Rectangle").Single(), MpgCustom.RectangleObject).Rect
            ' Rect.X, Rect.Y is the lower-left corner, at pixel (10, 110 + 50). Adding Width and
            ' Height reaches the upper-right corner at (10 + 30, 110), because latitude grows
            ' upward while pixel y grows downward.
            Assert.Equal(New Point(10, 160), form.altalioMap.Convert({New MpgCommon.PointLL(rect.X, rect.Y)})(0))
            Assert.Equal(New Point(40, 110), form.altalioMap.Convert({New MpgCommon.PointLL(rect.X + rect.Width, rect.Y + rect.Height)})(0))
            Assert.Equal("10", Box(form, "_utxtX").Text)

            form.tsbAreaClear.PerformClick()
            Assert.Empty(Objects(form, "Rectangle"))
            Assert.Equal("", Box(form, "_utxtX").Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DistanceShowsLengthAndWalkAndUndoesRedoesClears()
        Dim form As frmAltalio = OpenMain()
        Try
            ' The scale is fixed first so that the distance label is known. In the stub's
            ' geometry, 200 pixels at 1/25000 and 96 dpi are 200 × 25000 × 0.0254 / 96 ≈ 1323 m,
            ' which the label shows as 1.3km.
            form.status25000.PerformClick()
            form.tsbDistanceMeasure.PerformClick()
            Mouse(form, "Down", 100, 100)
            Assert.Single(Objects(form, "StartPoint"))
            Mouse(form, "Down", 300, 100)
            Dim label As String = TextObjectOf(form, "EndPoint").Title
            Assert.Equal("距離：1.3km 徒歩でおよそ16分", label)

            ' Undo removes only the last point; Redo must then bring back an identical label.
            form.tsbUndo.PerformClick()
            Assert.Empty(Objects(form, "EndPoint"))
            Assert.True(form.tsbRedo.Enabled)
            form.tsbRedo.PerformClick()
            Assert.Equal(label, TextObjectOf(form, "EndPoint").Title)

            form.tsbMeasureClear.PerformClick()
            Assert.Empty(Objects(form, "PolyLine"))
            Assert.Empty(Objects(form, "StartPoint"))
            Assert.Empty(Objects(form, "EndPoint"))
            ' Clearing also empties the undo history, so Undo is disabled.
            Assert.False(form.tsbUndo.Enabled)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BookmarkPinpointAndDoubleClick()
        Dim form As frmAltalio = OpenMain()
        Try
            Mouse(form, "Down", 200, 200)
            form.tsbBookMark.PerformClick()
            Dim pin As MpgCustom.TextObject = TextObjectOf(form, "PinPoint")
            Assert.Equal(New Point(193, 195), form.altalioMap.Convert({pin.Point})(0))
            Assert.Empty(Objects(form, "Hit"))

            ' Mouse defaults to the left button, so this move is a drag, which in the default mode
            ' pans the map. Pinpoint must then make the stored address point the centre object
            ' itself.
            Mouse(form, "Move", 260, 260)
            form.tsbPinpoint.PerformClick()
            Assert.Same(GetPrivate(form, "_addressLatLon"), form.altalioMap.MapCenter)

            Mouse(form, "Down", 300, 300)
            ' Mouse always sends a click count of 1, so the double-click handler is called
            ' directly with a count of 2.
            CallPrivate(form.altalioMap, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 300, 300, 0))
            pin = TextObjectOf(form, "PinPoint")
            Assert.Equal(New Point(293, 295), form.altalioMap.Convert({pin.Point})(0))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShowStringChoosesThePinLabelAndTheFreeWord()
        Dim form As frmAltalio = OpenMain()
        Try
            AssertInView(form, form.tscShowString.ComboBox, 120)
            For Each item As Object In form.tscShowString.ComboBox.Items
                ' Each item's text height must fit within ItemHeight, so no entry of the drop-down
                ' is clipped.
                Assert.InRange(TextRenderer.MeasureText(form.tscShowString.ComboBox.GetItemText(item), form.tscShowString.Font).Height, 1, form.tscShowString.ComboBox.ItemHeight)
            Next
            form.tscShowString.SelectedIndex = 1
            ' Index 1 shows the /sc value and index 3 the joined address, both taken from Sample.
            Assert.Equal("物件コード：A-1001", TextObjectOf(form, "PinPoint").Title)
            form.tscShowString.SelectedIndex = 3
            Assert.Equal("東京都千代田区丸の内一丁目9-1", TextObjectOf(form, "PinPoint").Title)
            ' Index 5 is the free-word choice. It enables the change button, and the typed word
            ' must end up in the pin title and in _freeword, with the selection left on 5.
            form.tscShowString.SelectedIndex = 5
            Assert.True(form.tsbChangeShowText.Enabled)
            AssertInView(form, form.tstShowString.TextBox, 350)
            form.tstShowString.Text = "案内所"
            form.tsbChangeShowText.PerformClick()
            Assert.Equal("案内所", TextObjectOf(form, "PinPoint").Title)
            Assert.Equal(5, form.tscShowString.SelectedIndex)
            Assert.Equal("案内所", GetPrivate(form, "_freeword"))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub IconAndAlignmentMenusAndDropDownsStayInStep()
        Dim form As frmAltalio = OpenMain()
        Try
            ' The pin is fetched once; the asserts below read this same object, so the form must
            ' change it in place rather than replace it.
            Dim pin As MpgCustom.TextObject = TextObjectOf(form, "PinPoint")
            Assert.NotNull(pin.Icon)
            form.dropBookmarkIcon.PerformClick()
            Assert.False(form.tsmiBookmarkIcon.Checked)
            Assert.Null(pin.Icon)
            ' With the icon off, the pin's balloon style switches to DrawText, which the stub
            ' draws as a framed text box.
            Assert.Equal(MpgCustom.MpgCustomEnum.BallonStyleEnum.DrawText, pin.BallonStyle)
            form.tsmiBookmarkIcon.PerformClick()
            Assert.True(form.dropBookmarkIcon.Checked)
            Assert.NotNull(pin.Icon)

            form.dropBookmarkTextAlignLeft.PerformClick()
            Assert.True(form.tsmiBookmarkTextAlignLeft.Checked)
            Assert.False(form.tsmiBookmarkTextAlignTop.Checked)
            Assert.True(pin.Offset.X < 0 AndAlso pin.Offset.Y = 0)
            ' Clicking the already-checked left-align menu unchecks it in both places and puts the
            ' offset back to zero.
            form.tsmiBookmarkTextAlignLeft.PerformClick()
            Assert.False(form.dropBookmarkTextAlignLeft.Checked)
            Assert.Equal(Point.Empty, pin.Offset)

            ' The distance and Google-map items must stay in step with their drop-downs in the
            ' same way, in either direction.
            form.tsmiDistanceTextAlignBottom.PerformClick()
            Assert.True(form.dropDistanceTextAlignBottom.Checked)
            form.dropGoogleMapIcon.PerformClick()
            Assert.False(form.tsmiGoogleMapIcon.Checked)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SidebarCentreMarkPaletteAndDrawClear()
        Dim form As frmAltalio = OpenMain()
        Try
            form.tsbSidebar.PerformClick()
            Assert.True(form.SplitContainer2.Panel2Collapsed)
            Assert.False(form.tsmiSidebar.Checked)
            form.tsmiSidebar.PerformClick()
            Assert.False(form.SplitContainer2.Panel2Collapsed)

            form.tsmiCenterMark.PerformClick()
            Assert.True(form.altalioMap.CenterMarker)

            form.tscPaletteStyle.SelectedIndex = 1
            Assert.Equal(form.tscPaletteStyle.Items(1), form.altalioMap.StyleName)
            Dim view As New Bitmap(20, 20)
            ' DrawToBitmap paints through the stub's OnPaint, which clears to the palette's back
            ' colour. (242,239,233) is the standard palette's, so a different colour at a corner
            ' pixel shows that the palette changed.
            form.altalioMap.DrawToBitmap(view, New Rectangle(0, 0, 20, 20))
            Assert.NotEqual(Color.FromArgb(242, 239, 233).ToArgb(), view.GetPixel(3, 3).ToArgb())

            ' The press first creates a Hit object, so the clear is seen removing both the Hit and
            ' the PinPoint objects.
            Mouse(form, "Down", 50, 50)
            form.tsbDrawClear.PerformClick()
            Assert.Empty(Objects(form, "Hit"))
            Assert.Empty(Objects(form, "PinPoint"))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddMapImageSavesTheSelectedAreaAndCloses()
        Dim form As frmAltalio = OpenMain()
        Try
            SetArea(form, "10", "20", "120", "60")
            ' Saving the image closes the form, hence the IsDisposed check here and the guarded
            ' Close in Finally.
            form.tsmiAddMapImage.PerformClick()
            Assert.True(form.IsDisposed)
            ' The file name joins the /sn value 1001 with the Jpeg/9 folder that NewAppFolder
            ' creates. Using disposes the image, which Image.FromFile keeps open.
            Using saved As Image = Image.FromFile(Path.Combine(SystemProperty.AppPath, "Jpeg", "9", "1001p9.jpg"))
                Assert.Equal(New Size(120, 60), saved.Size)
            End Using
        Finally
            If Not form.IsDisposed Then form.Close()
        End Try
    End Sub

End Class
