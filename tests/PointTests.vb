''' <summary>
''' Jobs 15, 16, 18, 19 and 21: the registered point, closing and the next start, MstLatLon.
''' </summary>
Public Class PointTests

    ''' <summary>
    ''' Starts with a space so it can follow a column list directly, and ends in the WHERE clause so
    ''' callers can append further conditions such as " AND GoogleMap公開".
    ''' </summary>
    Private Const StockRow As String = " FROM 緯度経度マスタ WHERE 物件ID = 1001"

    <Fact>
    Public Sub PublishStoresThePointAndTheSidebarButtonsChangeIt()
        Dim form As frmAltalio = OpenMain()
        Try
            ' With the latitude box cleared, publish must answer with the no-point message before
            ' anything is stored.
            form.txtGoogleMapLat.Text = ""
            Assert.StartsWith("ポイントが選択されていません。", Answer(Sub() form.btnPublicGoogleMap.PerformClick()))
            ' A mouse-down on the map is expected to fill the latitude box, and that text is kept
            ' to compare with the stored value.
            Mouse(form, "Down", 300, 200)
            Dim lat As String = form.txtGoogleMapLat.Text
            form.btnPublicGoogleMap.PerformClick()
            ' Both sides go through CDbl, so the box text and the stored latitude are compared as
            ' numbers, not as text.
            Assert.Equal(CDbl(lat), CDbl(Query("SELECT 緯度" & StockRow & " AND GoogleMap公開")))
            ' Publishing also stamps 編集日 on the stock record; the check asks only for a string,
            ' not a particular date.
            Assert.IsType(Of String)(Query("SELECT 編集日 FROM T_取扱物件 WHERE 物件番号 = 1001"))
            Assert.Single(Objects(form, "GoogleMap"))
            ' Once a point is registered there is exactly one GoogleMap object and publish is
            ' disabled.
            Assert.False(form.btnPublicGoogleMap.Enabled)

            ' A later click leaves the box at the registered value; only the hit-test button takes
            ' over the clicked position, which the NotEqual check confirms.
            Mouse(form, "Down", 400, 250)
            Assert.Equal(lat, form.txtGoogleMapLat.Text)
            Answer(Sub() form.btnHitTestGoogleMap.PerformClick())
            Dim moved As String = form.txtGoogleMapLat.Text
            Assert.NotEqual(lat, moved)
            ' The member flag is set before Change, so the update must write both the moved
            ' latitude and 会員公開.
            form.chkPublicMember.Checked = True
            Answer(Sub() form.btnChangeGoogleMap.PerformClick())
            Assert.Equal(CDbl(moved), CDbl(Query("SELECT 緯度" & StockRow)))
            Assert.True(CBool(Query("SELECT 会員公開" & StockRow)))

            Mouse(form, "Move", 100, 100)
            form.btnMoveGoogleMap.PerformClick()
            ' After panning, the map centre must be the very point object of the Hit text object,
            ' not an equal copy.
            Assert.Same(TextObjectOf(form, "Hit").Point, form.altalioMap.MapCenter)

            ' Cancelling the confirmation keeps the row (count 1). Accepting deletes it, removes
            ' the GoogleMap object and enables publish again.
            Answer(Sub() form.btnPrivateGoogleMap.PerformClick(), DialogResult.Cancel)
            Assert.Equal(1L, Query("SELECT COUNT(*)" & StockRow))
            Answer(Sub() form.btnPrivateGoogleMap.PerformClick())
            Assert.Equal(0L, Query("SELECT COUNT(*)" & StockRow))
            Assert.Empty(Objects(form, "GoogleMap"))
            Assert.True(form.btnPublicGoogleMap.Enabled)
        Finally
            ' Closing in Finally means a failed assertion still closes the form.
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AStartWithARegisteredPointShowsItAndClosingWritesMembersState()
        Dim folder As String = NewAppFolder()
        ' The row is written through MstLatLon before the form opens, so startup must load it and
        ' show it as registered.
        Assert.True(New MstLatLon().AddStockLatLon(New MstLatLonInfo With {.StockNumber = 1001, .Latitude = 35.68, .Longitude = 139.76, .IsGoogleMap = True, .LocalInfoName = "", .Comment = "", .IsPublicMember = True}))
        Dim form As frmAltalio = OpenMain(folder)
        Try
            Assert.Equal({"35.68", "139.76"}, {form.txtGoogleMapLat.Text, form.txtGoogleMapLon.Text})
            Assert.True(form.chkPublicMember.Checked)
            Assert.Single(Objects(form, "GoogleMap"))
            Assert.False(form.btnPublicGoogleMap.Enabled)
            ' With a point already stored, the change button is shown and publish stays disabled.
            Assert.True(form.btnChangeGoogleMap.Visible)
        Finally
            form.Close()
        End Try
        ' Closing writes a state file for stock 1001. It holds "2" here with the member flag set,
        ' while the settings test, which never sets it, expects "1".
        Assert.Equal("2", File.ReadAllText(Path.Combine(folder, "demo1001.txt")))
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextStartRestoresThem()
        Dim folder As String = NewAppFolder()
        Dim form As frmAltalio = OpenMain(folder)
        Mouse(form, "Down", 300, 200)
        form.btnPublicGoogleMap.PerformClick()
        form.tscPaletteStyle.SelectedIndex = 2
        form.tsmiCenterMark.PerformClick()
        form.tsbSidebar.PerformClick()
        form.tscShowString.SelectedIndex = 5
        form.tstShowString.Text = "案内所"
        form.tsbChangeShowText.PerformClick()
        form.dropBookmarkTextAlignRight.PerformClick()
        form.dropGoogleMapIcon.PerformClick()
        form.txtGoogleMapText.Text = "登録地点"
        ' ReservedScale is typed into the private scale box, and the status button then sets the
        ' current scale. As a result, Scale saves as 5000 and ReservedScale as 2500.
        Box(form, "_utxtScale").Text = "2500"
        form.status5000.PerformClick()
        form.Width = 1100
        form.Close()

        Dim saved As New DataSet
        saved.ReadXml(Path.Combine(folder, "system", "demoMapConfig.xml"))
        Dim row As DataRow = saved.Tables("Altalio").Rows(0)
        ' Values pair with column names by position. For example, palette index 2 saves as "2",
        ' the toggled centre mark as "1", and the toggled sidebar as "0".
        Assert.Equal({"5000", "2", "1", "0", "5", "案内所", "1", "0", "登録地点", "2500"},
                     {"Scale", "Palette", "Centermark", "Sidebar", "ShowTextIndex", "FreeWord", "BookmarkTextAlign", "GooglemapIcon", "GoogleMapText", "ReservedScale"}.Select(Function(c) row(c).ToString()))
        ' Latitude depends on the clicked pixel, so only its prefix is checked.
        Assert.StartsWith("35.6", row("Latitude").ToString())
        Dim window As New DataSet
        window.ReadXml(Path.Combine(folder, "system", "demoAltalioWindow.xml"))
        Assert.Equal("1100", window.Tables("frmAltalio").Rows(0)("Width").ToString())
        Assert.Equal("1", File.ReadAllText(Path.Combine(folder, "demo1001.txt")))

        form = OpenMain(folder)
        Try
            Assert.Equal(2, form.tscPaletteStyle.SelectedIndex)
            Assert.True(form.altalioMap.CenterMarker)
            Assert.True(form.SplitContainer2.Panel2Collapsed)
            Assert.Equal(5, form.tscShowString.SelectedIndex)
            ' Show-string index 5 makes the free word the PinPoint title.
            Assert.Equal("案内所", TextObjectOf(form, "PinPoint").Title)
            Assert.True(form.tsmiBookmarkTextAlignRight.Checked AndAlso form.dropBookmarkTextAlignRight.Checked)
            Assert.False(form.dropGoogleMapIcon.Checked)
            Assert.Equal("登録地点", form.txtGoogleMapText.Text)
            ' On restart the map scale is 2500, the reserved value, not the saved Scale of 5000.
            Assert.Equal(2500, form.altalioMap.MapScale)
            Assert.Equal(1100, form.Width)
        Finally
            form.Close()
        End Try
        ' A third start checks that the second close wrote the width again.
        form = OpenMain(folder)
        Try
            Assert.Equal(1100, form.Width)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LocalInfoPointsAreAddedNamedListedUpdatedAndDeleted()
        NewAppFolder()
        Dim mst As New MstLatLon
        ' An empty name is replaced by "地域情報" followed by the new ID.
        Dim id As Long = mst.AddLatLon(New MstLatLonInfo With {.Latitude = 35.1, .Longitude = 139.1, .LocalInfoName = "", .Comment = "駅"})
        Assert.True(id > 0)
        Assert.Equal("地域情報" & id, mst.GetLonLatMst().Rows(0)("名称"))
        ' A second add gets a different ID and keeps its given name; GetLonLatMst lists rows in
        ' insertion order.
        Assert.NotEqual(id, mst.AddLatLon(New MstLatLonInfo With {.LocalInfoName = "本社", .Comment = ""}))
        Assert.Equal({"地域情報" & id, "本社"}, mst.GetLonLatMst().Rows.Cast(Of DataRow)().Select(Function(r) r("名称")))

        Assert.True(mst.UpdateLatLon(New MstLatLonInfo With {.LatLonID = id, .Latitude = 35.2, .Longitude = 139.2, .LocalInfoName = "案内所", .Comment = ""}))
        Dim updated As DataRow = mst.GetLonLatMst().Rows(0)
        Assert.Equal({"案内所", "35.2"}, {updated("名称").ToString(), updated("緯度").ToString()})

        ' The check is False with no row and still False for a row without GoogleMap公開; it turns
        ' True only once that column is set.
        Assert.False(mst.CheckStockPublicGoogleMap(1001))
        Assert.True(mst.AddStockLatLon(New MstLatLonInfo With {.StockNumber = 1001, .LocalInfoName = "", .Comment = ""}))
        Assert.False(mst.CheckStockPublicGoogleMap(1001))
        Query("UPDATE 緯度経度マスタ SET GoogleMap公開 = 1 WHERE 物件ID = 1001")
        Assert.True(mst.CheckStockPublicGoogleMap(1001))
        ' The stock row also appears in GetLonLatMst, so there are two rows until the local point
        ' is deleted.
        Assert.Equal(2, mst.GetLonLatMst().Rows.Count)

        Assert.True(mst.DeleteLatLon(id))
        Assert.Equal(1, mst.GetLonLatMst().Rows.Count)
    End Sub

    <Fact>
    Public Sub ADatabaseObjectReadsAfterItsCommitAndLeavesACallersConnectionAndTransaction()
        NewAppFolder()
        Dim owner As New DBLatLon
        Dim id As Long = owner.AddLatLon(New MstLatLonInfo With {.LocalInfoName = "本社", .Comment = ""})
        Assert.Equal("本社", owner.GetLatLonInfo(id).LocalInfoName)
        ' The owner's private connection is read by reflection, and a transaction on it is handed
        ' to a second DBLatLon.
        Dim conn As Object = GetPrivate(owner, "Conn")
        Dim tran As Object = conn.BeginTransaction()
        Dim joined As New DBLatLon(conn, tran)
        Assert.Equal(1, joined.GetLatLonMst().Rows.Count)
        ' Closing the joined object must leave the borrowed connection open; the caller then
        ' commits and the owner closes.
        joined.DBClose()
        Assert.Equal(ConnectionState.Open, conn.State)
        tran.Commit()
        owner.DBClose()
    End Sub

    <Fact>
    Public Sub AFailedEditDateStampRollsTheInsertBack()
        NewAppFolder()
        Dim mst As New MstLatLon
        Assert.False(mst.CheckStockPublicGoogleMap(1001))
        ' With T_不要物件 dropped, adding stock 2002 fails and leaves 緯度経度マスタ empty, so the insert is
        ' undone along with the stamp. Stock 1001 still adds and gets its 編集日.
        Query("DROP TABLE T_不要物件")
        Assert.False(mst.AddStockLatLon(New MstLatLonInfo With {.StockNumber = 2002, .LocalInfoName = "", .Comment = ""}))
        Assert.Equal(0L, Query("SELECT COUNT(*) FROM 緯度経度マスタ"))
        Assert.True(mst.AddStockLatLon(New MstLatLonInfo With {.StockNumber = 1001, .LocalInfoName = "", .Comment = ""}))
        Assert.IsType(Of String)(Query("SELECT 編集日 FROM T_取扱物件 WHERE 物件番号 = 1001"))
    End Sub

End Class
