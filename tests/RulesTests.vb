''' <summary>
''' The rules and error paths the jobs rest on, and job 22 (Converter, SortTable, Utils, DrawObject).
''' </summary>
Public Class RulesTests

    Private Shared Function Icon(ByVal name As String) As Object
        ' Parses a name into the form's non-public nested IconType enum, so tests can pass icon
        ' types to private methods by reflection.
        Return [Enum].Parse(GetType(frmAltalio).GetNestedType("IconType", Reflection.BindingFlags.NonPublic), name)
    End Function

    <Fact>
    Public Sub CheckLatLonRejectsEmptyZeroAndText()
        Using form As New frmAltalio
            Assert.False(CBool(CallPrivate(form, "CheckLatLon", "", "139.7")))
            Assert.False(CBool(CallPrivate(form, "CheckLatLon", "35.6", "0")))
            Assert.False(CBool(CallPrivate(form, "CheckLatLon", "北緯35", "139.7")))
            Assert.True(CBool(CallPrivate(form, "CheckLatLon", "35.6", "139.7")))
        End Using
    End Sub

    <Fact>
    Public Sub TextOffsetFollowsAlignmentTitleWidthAndIconType()
        Using form As New frmAltalio
            Dim offset = Function(title As String, type As String) DirectCast(CallPrivate(form, "GetTextObjectOffset", title, Icon(type)), Point)
            ' With no alignment chosen, a Pin title gets no offset.
            Assert.Equal(Point.Empty, offset("物件番号", "Pin"))
            form.tsmiBookmarkTextAlignRight.Checked = True
            ' Right alignment shifts by title width: four full-width characters give 54, four
            ' half-width give 42, and 26 full-width give 176.
            Assert.Equal(New Point(54, 0), offset("物件番号", "Pin"))
            Assert.Equal(New Point(42, 0), offset("abcd", "Pin"))
            Assert.Equal(New Point(176, 0), offset(New String("地"c, 26), "Pin"))
            ' Both right-align items are cleared before left is checked, and the left offset
            ' mirrors the right one at -54.
            form.dropBookmarkTextAlignRight.Checked = False
            form.tsmiBookmarkTextAlignRight.Checked = False
            form.dropBookmarkTextAlignLeft.Checked = True
            Assert.Equal(New Point(-54, 0), offset("物件番号", "Pin"))
            ' GoogleMap icons use their own alignment items. With top and right both checked,
            ' right decides: 44, which is 10 less than a Pin gets for the same title.
            form.dropGoogleMapTextAlignTop.Checked = True
            Assert.Equal(New Point(0, -50), offset("物件番号", "GoogleMap"))
            form.tsmiGoogleMapTextAlignRight.Checked = True
            Assert.Equal(New Point(44, 0), offset("物件番号", "GoogleMap"))
            form.tsmiDistanceTextAlignBottom.Checked = True
            ' PolyLine titles follow the distance alignment, bottom giving (0, 50), while a
            ' LocalInfo title stays unshifted.
            Assert.Equal(New Point(0, 50), offset("距離", "PolyLine"))
            Assert.Equal(Point.Empty, offset("地域", "LocalInfo"))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutStockCodesTheShowStringIndexIsSavedOneHigherAndRestored()
        Dim folder As String = NewAppFolder()
        ' Arguments give stock number, name, two address parts and user, so show-string index 1
        ' uses the first address part as the title.
        Dim args As String() = {"/sn:1001", "/na:丸の内ビル", "/a1:東京都千代田区丸の内一丁目", "/a2:9-1", "/un:demo"}
        Dim form As frmAltalio = OpenMain(folder, args)
        form.tscShowString.SelectedIndex = 1
        Assert.Equal("東京都千代田区丸の内一丁目", TextObjectOf(form, "PinPoint").Title)
        form.Close()
        Dim saved As New DataSet
        saved.ReadXml(Path.Combine(folder, "system", "demoMapConfig.xml"))
        ' The selected index 1 is saved as "2" and read back as 1 on the next start.
        Assert.Equal("2", saved.Tables("Altalio").Rows(0)("ShowTextIndex").ToString())
        form = OpenMain(folder, args)
        Try
            Assert.Equal(1, form.tscShowString.SelectedIndex)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RectangleZonesAreTheEdgeBandsAndCorners()
        Dim form As frmAltalio = OpenMain()
        Try
            Dim zone = Function(x As Integer, y As Integer) CLng(CallPrivate(form, "GetTransformZone", CLng(x), CLng(y)))
            ' Before any area is set, every point is outside (-1).
            Assert.Equal(-1L, zone(101, 101))
            SetArea(form, "100", "100", "100", "50")
            ' For the area 100,100 sized 100×50, zones run 0 to 7 as top-left, top, top-right,
            ' left, right, bottom-left, bottom and bottom-right. The corner (200,150) still counts
            ' as 7, while the inside (150,125) and far points give -1.
            Assert.Equal({0L, 1L, 2L, 3L, 4L, 5L, 6L, 7L, -1L, -1L},
                         {zone(101, 101), zone(150, 102), zone(198, 101), zone(101, 125), zone(198, 125), zone(102, 148), zone(150, 148), zone(200, 150), zone(150, 125), zone(300, 300)})
            Assert.Equal(Cursors.SizeAll, form.Cursor)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UndoneDistancePointsComeBackUntilANewPointDropsThem()
        Dim form As frmAltalio = OpenMain()
        Try
            form.tsbDistanceMeasure.PerformClick()
            Mouse(form, "Down", 100, 100)
            Mouse(form, "Down", 200, 100)
            Mouse(form, "Down", 200, 200)
            ' Two undos after three points leave no end point.
            form.tsbUndo.PerformClick()
            form.tsbUndo.PerformClick()
            Assert.Empty(Objects(form, "EndPoint"))
            form.tsbRedo.PerformClick()
            Dim line As MpgCustom.PolyLineObject = DirectCast(Objects(form, "PolyLine").Single(), MpgCustom.PolyLineObject)
            ' Redo brings back only the first two points.
            Assert.Equal({New Point(100, 100), New Point(200, 100)}, form.altalioMap.Convert(line.Points))
            ' A new point is appended after the redone ones, and the undone (200,200) does not
            ' return. Three more undos then empty the line and disable undo.
            Mouse(form, "Down", 100, 300)
            line = DirectCast(Objects(form, "PolyLine").Single(), MpgCustom.PolyLineObject)
            Assert.Equal({New Point(100, 100), New Point(200, 100), New Point(100, 300)}, form.altalioMap.Convert(line.Points))
            form.tsbUndo.PerformClick()
            form.tsbUndo.PerformClick()
            form.tsbUndo.PerformClick()
            Assert.False(form.tsbUndo.Enabled)
            Assert.Empty(Objects(form, "StartPoint"))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MapImageOver4096OrUnder1PixelIsRefused()
        Dim form As frmAltalio = OpenMain()
        Try
            SetArea(form, "0", "0", "5000", "10")
            ' A 5000-pixel-wide area gets the 4096 message and a zero width gets the 1-pixel
            ' message. The form stays open and no jpg file is written.
            Assert.Equal("矩形の範囲は4096ピクセル以下で選択してください。", Answer(Sub() form.tsbAddMapImage.PerformClick()))
            SetArea(form, "0", "0", "0", "10")
            Assert.Equal("矩形の範囲は1ピクセル以上で選択してください。", Answer(Sub() form.tsbAddMapImage.PerformClick()))
            Assert.False(form.IsDisposed)
            Assert.Empty(Directory.GetFiles(SystemProperty.AppPath, "*.jpg", SearchOption.AllDirectories))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BoxesTakeOnlyTheirCharactersAndKeepTheirDigitsWhenLeft()
        ' Sends one character through the protected OnKeyPress and reports whether it was
        ' accepted, meaning not marked Handled.
        Dim press = Function(box As UtilityTextBox, c As Char)
                        Dim e As New KeyPressEventArgs(c)
                        CallPrivate(box, "OnKeyPress", e)
                        Return Not e.Handled
                    End Function
        Dim value As New UtilityTextBox With {.AvailableType = UtilityTextBox.EnumAvailableType.UValue, .Text = "35", .LeaveFormat = "#,##0.00"}
        ' A UValue box accepts a point and backspace (ChrW(8)) but refuses letters and minus, and
        ' refuses a second point once the text holds one.
        Assert.Equal({True, False, False, True}, {press(value, "."c), press(value, "a"c), press(value, "-"c), press(value, ChrW(8))})
        value.Text = "35.6"
        Assert.False(press(value, "."c))
        Dim number As New UtilityTextBox With {.AvailableType = UtilityTextBox.EnumAvailableType.Number}
        ' A Number box takes half-width digits only, refusing the point and the full-width ７; a
        ' default box takes any character, such as あ.
        Assert.Equal({True, False, False}, {press(number, "7"c), press(number, "."c), press(number, "７"c)})
        Assert.True(press(New UtilityTextBox, "あ"c))
        value.Text = "35.68173417"
        ' Leaving keeps all eight decimals rather than cutting the text to the two of LeaveFormat.
        CallPrivate(value, "OnLeave", EventArgs.Empty)
        Assert.Equal("35.68173417", value.Text)
    End Sub

    <Fact>
    Public Sub UnknownSettingGoesStraightIntoTheFile()
        Dim folder As String = NewAppFolder()
        SystemProperty.MapConfigPath = Path.Combine(folder, "system", "x.xml")
        XMLMapConfig.InitXML(SystemProperty.MapConfigPath)
        ' Before the field exists, adding Extra returns False and it reads as "".
        Assert.False(XMLMapConfig.AddFields("Extra", "1"))
        Assert.Equal("", XMLMapConfig.GetFields("Extra"))
        XMLMapConfig.AddFields("Scale", "5000")
        XMLMapConfig.WriteXML(SystemProperty.MapConfigPath)
        ' After WriteXML, FreeWord set through AddFields still reads "", while Extra reads back
        ' and is already in the file without another write.
        XMLMapConfig.AddFields("FreeWord", "未保存")
        XMLMapConfig.AddFields("Extra", "追加")
        Assert.Equal("追加", XMLMapConfig.GetFields("Extra"))
        Assert.Equal("5000", XMLMapConfig.GetFields("Scale"))
        Assert.Equal("", XMLMapConfig.GetFields("FreeWord"))
        Assert.Contains("<Extra>追加</Extra>", File.ReadAllText(SystemProperty.MapConfigPath))
    End Sub

    <Fact>
    Public Sub AddressTwoJoinsWithAHyphenOnlyBetweenDigits()
        Using form As New frmAltalio
            ' A hyphen is put in only when the first part ends and the second begins with a digit,
            ' half- or full-width. 本町 + 1-2 and 本町1 + 番地 are joined as they stand.
            For Each c As String() In {New String() {"本町1", "23", "本町1-23"}, New String() {"本町１", "２３", "本町１-２３"}, New String() {"本町", "1-2", "本町1-2"}, New String() {"本町1", "番地", "本町1番地"}}
                CommandLineControl.cmbInfo = New CommandLineInfo With {.Address1 = c(0), .Address2 = c(1)}
                Assert.Equal(c(2), CallPrivate(form, "GetAddress"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SortTableMovesRowsAndLeavesTheEndsAlone()
        Dim table As New DataTable
        table.Columns.Add("N")
        For Each n As String In {"A", "B", "C"}
            table.Rows.Add(n)
        Next
        Dim order = Function(t As DataTable) String.Join("", t.Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        Using sorter As New SortTable
            ' Each result is built from A, B, C, so the input keeps its order. Top of index 2
            ' gives CAB, and Up of index 1 swaps the first two.
            Assert.Equal("CAB", order(sorter.DataSort(table, SortTable.SortType.Top, 2)))
            Assert.Equal("BAC", order(sorter.DataSort(table, SortTable.SortType.Up, 1)))
            Assert.Equal("ACB", order(sorter.DataSort(table, SortTable.SortType.Down, 1)))
            Assert.Equal("BCA", order(sorter.DataSort(table, SortTable.SortType.Bottom, 0)))
            ' Moves that change nothing, such as Top or Up of the first row or Down or Bottom of
            ' the last, return the same table object.
            Assert.Same(table, sorter.DataSort(table, SortTable.SortType.Top, 0))
            Assert.Same(table, sorter.DataSort(table, SortTable.SortType.Up, 0))
            Assert.Same(table, sorter.DataSort(table, SortTable.SortType.Down, 2))
            Assert.Same(table, sorter.DataSort(table, SortTable.SortType.Bottom, 2))
            Assert.Equal(0, sorter.DataSort(table.Clone(), SortTable.SortType.Top, 0).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ConverterRoundsAwayFromZeroOnBothSidesAndWritesUnits()
        ' Rounding is half away from zero, so 1.25 becomes 1.3 and -1.25 becomes -1.3. RoundDown
        ' cuts toward zero and RoundUp moves away from it on both signs.
        Assert.Equal({1.3, -1.3, 1.2, -1.2, 1.3, -1.3}, {Converter.ToRound(1.25, 1), Converter.ToRound(-1.25, 1), Converter.ToRoundDown(1.29, 1), Converter.ToRoundDown(-1.29, 1), Converter.ToRoundUp(1.21, 1), Converter.ToRoundUp(-1.21, 1)})
        ' 1536 / 1024 gives "1.5 KB" and 2097152 / 1024² gives "2 MB", while values under 1024
        ' stay in bytes with a thousands separator.
        Assert.Equal({"1.5 KB", "1,023 ﾊﾞｲﾄ", "2 MB"}, {Converter.ToUnitByte(1536), Converter.ToUnitByte(1023), Converter.ToUnitByte(2097152)})
        Assert.Equal({"1.5km", "999m", "0m"}, {Converter.ToUnitDistance(1500), Converter.ToUnitDistance(999), Converter.ToUnitDistance(0)})
        ' Milliseconds become text: 3600000 is still "60 分", hours appear above that, and seconds
        ' are dropped once hours show.
        Assert.Equal({"30 秒", "1 分 30 秒", "60 分", "1 時間 1 分", "2 時間"}, {Converter.ToUnitTime(30000), Converter.ToUnitTime(90000), Converter.ToUnitTime(3600000), Converter.ToUnitTime(3660000), Converter.ToUnitTime(7200000)})
        Dim rgb As New Converter.RgbColor(Color.FromArgb(&HFF336699))
        ' &HFF336699 splits into red &H33 = 51, green &H66 = 102 and blue &H99 = 153.
        Assert.Equal({51S, 102S, 153S}, {rgb.Red, rgb.Green, rgb.Blue})
        Assert.Equal(Color.FromArgb(51, 102, 153).ToArgb(), rgb.ToColor().ToArgb())
        ' Reading the ToOle value back gives Red 153, the blue byte, because OLE order puts blue
        ' where ARGB order puts red.
        Assert.Equal(153S, New Converter.RgbColor(rgb.ToOle()).Red)
    End Sub

    <Fact>
    Public Sub UtilsChecksHalfWidthAndSeparators()
        ' IsHalf accepts half-width letters, digits and punctuation, but is False for a space, an
        ' empty string or the full-width ａ.
        Assert.True(Utils.IsHalf("abc-123!"))
        Assert.False(Utils.IsHalf("ab c"))
        Assert.False(Utils.IsHalf(""))
        Assert.False(Utils.IsHalf("ａ"))
        ' The separator is added only when missing and removed only when present.
        Assert.Equal({"a\", "a\", "\a", "a", "a"}, {Utils.AddBackslashEndsWith("a", "\"), Utils.AddBackslashEndsWith("a\", "\"), Utils.AddBackslashStartsWith("a", "\"), Utils.RemoveBackslashStartsWith("\a", "\"), Utils.RemoveBackslashEndsWith("a\", "\")})
        ' A fresh random path that does not exist is reported as not read-only.
        Assert.False(Utils.CheckReadOnlyFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())))
    End Sub

    <Fact>
    Public Sub DrawObjectFitsImagesAndMeasuresRectangles()
        Using wide As New Bitmap(200, 100)
            Using g As Graphics = Graphics.FromImage(wide)
                g.Clear(Color.Red)
            End Using
            ' A 200×100 red image fitted into 100×100 keeps its shape: a centred 100×50 band is
            ' red, and the transparent strip above it has alpha 0 at y = 10.
            Using fitted As Bitmap = DirectCast(DrawObject.DrawImage(wide, 100, 100), Bitmap)
                Assert.Equal(0, fitted.GetPixel(50, 10).A)
                Assert.Equal(Color.Red.ToArgb(), fitted.GetPixel(50, 50).ToArgb())
            End Using
        End Using
        Assert.Equal(New Rectangle(10, 10, 6, 4), DrawObject.DrawRectangle(New Point(10, 10), New Point(4, 6)))
    End Sub

End Class
