' Positions the map and manages the toolbars around it. It shows or hides the optional address and
' lat/lon toolbars and resizes the top splitter to fit, hosts numeric text boxes in toolbars,
' converts between degree strings, milliseconds of arc and datums, and runs an asynchronous
' address search. A search starts in FindAddress, ends on another thread in
' AddressAnalySearch_End, and is posted back to GetAddressInfo, which centres the map through
' MoveMap and writes the coordinates to the status bar; tsbFindAddress stays disabled for that
' whole round trip. GetMapConfig restores saved view settings and depends on CreateShowStringDt's
' row order and on the scale box that MoveMap reads.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports MpgTransform
Imports Mamt
Imports MpgCommon
Imports MpgCustom

Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works as a toggle for the two optional toolbars, toolstripFindAddress and toolstripLL, which
    ''' share one row: passing the visible one hides it, and passing a hidden one shows it and hides
    ''' the other. Passing Nothing or any other strip hides both. Every branch then sets
    ''' SplitterDistance to the sum of the bar heights, plus the message panel when it is expanded.
    ''' </summary>
    Private Sub ShowOptionToolStrip(Optional ByVal toolstrip As ToolStrip = Nothing)

        ' A visible strip is only hidden here and its menu check is left alone; the early Return
        ' skips the Select below.
        If toolstrip IsNot Nothing AndAlso toolstrip.Visible = True Then
            ' Mono's ToolStripPanel keeps a row of a strip's height for it, hidden or not, so a
            ' hidden optional strip gets no height and a shown one the height of the other bars.
            toolstrip.Visible = False : toolstrip.Height = 0
            If Me.SplitContainer5.Panel2Collapsed = False Then
                Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height + Me.SplitContainer5.Panel2.Height
            Else
                Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height
            End If
            Return
        End If

        ' The strip being shown gets its height before the sum is taken, so it is counted. For
        ' example, a menu of 24 and four strips of 25 give 124, or 154 with an expanded message
        ' panel of 30.
        Select Case True
            Case toolstrip Is Me.toolstripFindAddress
                toolstripLL.Visible = False : tsmiMovePoint.Checked = False : toolstripLL.Height = 0
                toolstripFindAddress.Visible = True : tsmiFindAddress.Checked = True : toolstripFindAddress.Height = toolstripShowText.Height
                ' Puts the cursor in the address box so the user can type a search straight away.
                tstFindAddress.Focus()
                If Me.SplitContainer5.Panel2Collapsed = False Then
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                                          + Me.toolstripFindAddress.Height + Me.SplitContainer5.Panel2.Height
                Else
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                                          + Me.toolstripFindAddress.Height
                End If
            Case toolstrip Is Me.toolstripLL
                toolstripFindAddress.Visible = False : tsmiFindAddress.Checked = False : toolstripFindAddress.Height = 0
                toolstripLL.Visible = True : tsmiMovePoint.Checked = True : toolstripLL.Height = toolstripShowText.Height
                If Me.SplitContainer5.Panel2Collapsed = False Then
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                                          + Me.toolstripLL.Height + Me.SplitContainer5.Panel2.Height
                Else
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                                          + Me.toolstripLL.Height
                End If
            ' Both optional strips are zeroed here, so only the three fixed strips and the
            ' optional panel are summed.
            Case Else
                toolstripFindAddress.Visible = False : toolstripFindAddress.Height = 0
                toolstripLL.Visible = False : toolstripLL.Height = 0
                If Me.SplitContainer5.Panel2Collapsed = False Then
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                                          + Me.SplitContainer5.Panel2.Height
                Else
                    Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Shows or hides the rectangle-area tools on toolstripDraw as a group.
    ''' </summary>
    Private Sub VisibleRectangleControl(ByVal result As Boolean)

        tsbAreaClear.Visible = result
        tsbChangeArea.Visible = result
        tslX.Visible = result
        tslY.Visible = result
        tslWidth.Visible = result
        tslHeight.Visible = result
        _utxtX.Visible = result
        _utxtY.Visible = result
        _utxtWidth.Visible = result
        _utxtHeight.Visible = result
        ' Windows hides a box's item with the box; Mono keeps the item's room, so it is hidden too.
        For Each item As ToolStripItem In toolstripDraw.Items
            If TypeOf item Is ToolStripControlHost Then item.Available = result
        Next

    End Sub

    ''' <summary>
    ''' Shows or hides the undo, redo and clear tools used while measuring a polyline.
    ''' </summary>
    Private Sub VisiblePolyLineControl(ByVal result As Boolean)

        tsbMeasureClear.Visible = result
        tsbUndo.Visible = result
        tsbRedo.Visible = result

    End Sub

    ''' <summary>
    ''' Switches the map side bar between two modes. When result is True the move, hit-test and
    ''' change buttons appear and the lat/lon boxes can be edited; otherwise they are hidden and
    ''' read-only. The public and private buttons are always set opposite to each other.
    ''' </summary>
    Private Sub ControlGoogleMapUI(ByVal result As Boolean)
        btnMoveGoogleMap.Visible = result
        btnHitTestGoogleMap.Visible = result
        btnChangeGoogleMap.Visible = result
        If result Then
            btnPublicGoogleMap.Enabled = False
            btnPrivateGoogleMap.Enabled = True
            txtGoogleMapLat.ReadOnly = False
            txtGoogleMapLon.ReadOnly = False
        Else
            btnPublicGoogleMap.Enabled = True
            btnPrivateGoogleMap.Enabled = False
            txtGoogleMapLat.ReadOnly = True
            txtGoogleMapLon.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' UtilityTextBoxの初期化
    ''' </summary>
    Private Sub AddToolStripUtilityTextBox(ByVal utxt As UtilityTextBox, ByVal tsl As ToolStripLabel)

        ' The target strip is chosen by which field the box is, compared by reference. A box that
        ' matches none of the fields is not added anywhere.
        If utxt.Equals(_utxtX) OrElse utxt.Equals(_utxtY) OrElse utxt.Equals(_utxtWidth) OrElse utxt.Equals(_utxtHeight) Then
            ' The box goes straight after its label. If the label is not in the strip, IndexOf
            ' gives -1 and the box is inserted at position 0.
            Dim index As Integer = toolstripDraw.Items.IndexOf(tsl) + 1
            'UtilityTextBoxの設定
            utxt.AvailableType = UtilityTextBox.EnumAvailableType.Number
            ' Four digits allow area coordinates and sizes up to 9999.
            utxt.MaxLength = 4
            'ツールストリップに追加
            toolstripDraw.Items.Insert(index, New ToolStripControlHost(utxt))
            toolstripDraw.Items(index).AutoSize = False
            toolstripDraw.Items(index).ImageAlign = ContentAlignment.MiddleCenter
            toolstripDraw.Items(index).Width = 40
            ' Mono sizes a hosted box by its text, not by the Width of an item without AutoSize, so
            ' the box gets that width as its minimum.
            utxt.MinimumSize = New Size(toolstripDraw.Items(index).Width, 0)
        ElseIf utxt.Equals(_utxtLat) OrElse utxt.Equals(_utxtLon) Then
            ' Lat/lon boxes take up to 12 characters of the UValue kind, enough for a value such
            ' as 139.12345678.
            Dim index As Integer = toolstripLL.Items.IndexOf(tsl) + 1
            'UtilityTextBoxの設定
            utxt.AvailableType = UtilityTextBox.EnumAvailableType.UValue
            utxt.MaxLength = 12
            'ツールストリップに追加
            toolstripLL.Items.Insert(index, New ToolStripControlHost(utxt))
            toolstripLL.Items(index).AutoSize = False
            toolstripLL.Items(index).ImageAlign = ContentAlignment.MiddleCenter
            toolstripLL.Items(index).Width = 120
            toolstripLL.Items(index).Height = 37
            utxt.MinimumSize = New Size(toolstripLL.Items(index).Width, 0)
            toolstripLL.Items(index).Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        ElseIf utxt.Equals(_utxtScale) Then
            ' The scale box sits in toolstripControl and takes up to five digits, which MoveMap
            ' and GetMapConfig read as the map scale.
            Dim index As Integer = toolstripControl.Items.IndexOf(tsl) + 1
            'UtilityTextBoxの設定
            utxt.AvailableType = UtilityTextBox.EnumAvailableType.Number
            utxt.MaxLength = 5
            'ツールストリップに追加
            toolstripControl.Items.Insert(index, New ToolStripControlHost(utxt))
            toolstripControl.Items(index).AutoSize = False
            toolstripControl.Items(index).Width = 45
            toolstripControl.Items(index).Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        End If

    End Sub

    ''' <summary>
    ''' Converts lat/lon points into pixel positions on the map control.
    ''' </summary>
    Private Function ConvertPixel(ByVal ptll() As PointLL) As Point()

        Return altalioMap.Convert(ptll)

    End Function

    ''' <summary>
    ''' Converts pixel positions on the map control back into lat/lon points.
    ''' </summary>
    Private Function ConvertLatLon(ByVal pt() As Point) As PointLL()

        Return altalioMap.Convert(pt)

    End Function

    ''' <summary>
    ''' Turns decimal-degree strings into milliseconds of arc by multiplying by 3,600,000; for
    ''' example, a latitude of 35.5 becomes 127,800,000. The result is then passed through
    ''' ConvertDatum with Datum.Tokyo. A string that is not a number makes CDbl throw.
    ''' </summary>
    Private Function ConvertMillisecond(ByVal lat As String, ByVal lon As String) As PointLL

        Dim result As New PointLL
        ' 180 degrees gives 648,000,000, which is well inside the Integer range. CInt rounds
        ' halves to even.
        result.X = CInt(CDbl(lon) * 60 * 60 * 1000)
        result.Y = CInt(CDbl(lat) * 60 * 60 * 1000)

        Return ConvertDatum(result, frmAltalio.Datum.Tokyo)

    End Function

    ''' <summary>
    ''' Writes the point as decimal-degree strings into the ByRef lat and lon, after converting it
    ''' to the chosen datum.
    ''' </summary>
    Private Sub DisplayLatLon(ByVal ptll As PointLL, ByVal targetDatum As Datum, ByRef lat As String, ByRef lon As String)

        Dim x As Double, y As Double
        Dim deg As Double, min As Double, sec As Double
        Dim formatStr As String = "###.########"
        'データムによる座標変換
        Dim convertPtll As PointLL = Nothing
        ' For a datum other than the two listed, convertPtll stays Nothing.
        Select Case targetDatum
            Case frmAltalio.Datum.WGS84
                convertPtll = ConvertDatum(ptll, frmAltalio.Datum.WGS84)
            Case frmAltalio.Datum.Tokyo
                convertPtll = ConvertDatum(ptll, frmAltalio.Datum.Tokyo)
        End Select

        '経度の設定
        deg = convertPtll.X / (60 * 60 * 1000) : min = (convertPtll.X - deg * (60 * 60 * 1000)) / (60 * 1000)
        sec = (convertPtll.X - deg * (60 * 60 * 1000) - min * (60 * 1000)) / (1000)
        x = deg + min / 60 + sec / 3600
        lon = Format$(x, formatStr)

        '緯度の設定
        deg = convertPtll.Y / (60 * 60 * 1000) : min = (convertPtll.Y - deg * (60 * 60 * 1000)) / (60 * 1000)
        sec = (convertPtll.Y - deg * (60 * 60 * 1000) - min * (60 * 1000)) / (1000)
        y = deg + min / 60 + sec / 3600
        ' Up to eight decimal places are kept, and trailing zeros are dropped by the #
        ' placeholders.
        lat = Format$(y, "##.########")

    End Sub

    ''' <summary>
    ''' Shows the map's current scale in the status bar with thousands separators; for example,
    ''' 25000 is shown as 1/25,000.
    ''' </summary>
    Private Sub GetMapScale()

        'ステータスバーの文字列変更
        Me.statusScale.Text = "縮尺：1/" & (Me.altalioMap.MapScale).ToString("#,##0")

    End Sub

    ''' <summary>
    ''' 座標変換を行うメソッド
    ''' </summary>
    ''' <param name="ptll">変換する座標</param>
    ''' <param name="dtm">変換したい座標の種類</param>
    ''' <returns>変換された座標を返す</returns>
    Private Function ConvertDatum(ByVal ptll As PointLL, ByVal dtm As Datum) As PointLL

        ' Stays Nothing if the transform fails or if dtm is neither WGS84 nor Tokyo, so callers
        ' receive Nothing in those cases.
        Dim pt As PointLL = Nothing

        Try
            ' The converter instance is requested on each call under the key "latest". Any
            ' exception here is logged and not rethrown.
            Dim cnvDatum As Tky2Jgd = Tky2Jgd.GetInstance("latest")
            Select Case dtm
                Case Datum.WGS84
                    pt = cnvDatum.ToJgd(ptll)
                Case Datum.Tokyo
                    pt = cnvDatum.ToTky(ptll)
            End Select
        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try

        Return pt

    End Function

    Private Sub FindAddress(ByVal address As String)

        ' An empty search string does nothing at all, and the button stays enabled.
        If address <> String.Empty Then

            ' The button is enabled again when the search ends: in the Finally of GetAddressInfo, or
            ' below and in AddressAnalySearch_End when there is no engine or no result.
            Me.tsbFindAddress.Enabled = False

            Dim param As New ParamAnaly
            param.Key = address
            ' A search engine is requested for the map path currently loaded. A Nothing result
            ' ends the search with an error message.
            Dim mamtInstance As Mamt.MamtBase = MamtFactory.GetInstance(altalioMap.MapPath)
            If mamtInstance Is Nothing Then
                MessageBox.Show("住所検索に失敗しました。", "検索失敗", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Me.tsbFindAddress.Enabled = True
                Return
            End If

            Dim fmamt As Mamt.Mamt = mamtInstance
            ' The handler is attached before the search starts, so the finish event reaches
            ' AddressAnalySearch_End, which posts the result back to the UI thread.
            AddHandler fmamt.FindAddressAnalyFinish, New MamtBase.FindAddressAnalyFinishEventHandler(AddressOf AddressAnalySearch_End)
            fmamt.FindAddressAnaly(param)

        End If

    End Sub

    ''' <summary>
    ''' 住所確定イベント
    ''' </summary>
    Private Sub GetAddressInfo(ByVal result As Mamt.ResultsAnaly)

        ' The outer Try exists only for the Finally block, so the search button is re-enabled
        ' whether the inner block succeeds, shows an error or throws.
        Try

            Try

                ' Several matches open a modal list that receives this form and the centre-mark
                ' setting. Exactly one match moves the map here, and zero matches shows an error.
                If result.Address.Count > 1 Then
                    Using find As New frmAddressList
                        find.FormAltalioInstance = Me
                        find.AddressList = result : find.IsCenterMark = tsmiCenterMark.Checked
                        find.ShowDialog()
                    End Using
                ElseIf result.Address.Count = 1 Then
                    Dim adr As ResultAnaly = CType(result.Address.Item(0), ResultAnaly)
                    ' The match's X and Y are used directly as a map point, in the milliseconds of
                    ' arc that DisplayLatLon divides.
                    Dim ptll As PointLL = New PointLL(CInt(adr.X), CInt(adr.Y))
                    Dim lat As String = String.Empty : Dim lon As String = String.Empty

                    Logger.LogWrite(adr.Ken & adr.Shi & adr.Oaza & adr.Koaza & adr.Oyaban & If(adr.Koban = "", "", "-" & adr.Koban), Logger.MessageType.Debug, Nothing)
                    Logger.LogWrite(adr.LinkLevel.ToString, Logger.MessageType.Debug, Nothing)

                    ' The first result after start-up stores the point, and places a pin and a hit
                    ' point with False. After that, later results show the match-level message and
                    ' place a hit point with True. The flag is cleared so this start-up path runs
                    ' once.
                    If _isFormInit Then
                        _addressLatLon = ptll
                        MoveMap(ptll)
                        CreatePinPoint(ptll) : CreateHitPoint(ptll, False)
                        _isFormInit = False
                    Else
                        ShowFindAddressLevel(adr)
                        MoveMap(ptll) : CreateHitPoint(ptll, True)
                    End If

                    ' The coordinates are always shown in WGS84, whatever datum the map point is
                    ' in.
                    DisplayLatLon(ptll, frmAltalio.Datum.WGS84, lat, lon)

                    '自動反映チェック
                    If IsPublicGoogleMap = False Then
                        Me.txtGoogleMapLat.Text = lat : Me.txtGoogleMapLon.Text = lon
                    End If
                    Me.statusLat.Text = "緯度：" & lat & "度"
                    Me.statusLon.Text = "経度：" & lon & "度"

                    Logger.LogWrite("緯度：" & lat & "経度：" & lon, Logger.MessageType.Debug, Nothing)
                Else
                    MessageBox.Show("住所検索に失敗しました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                MessageBox.Show("住所検索に失敗しました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
            End Try

        Finally
            Me.tsbFindAddress.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' 住所検索するレベルをコントロール表示
    ''' </summary>
    Private Sub ShowFindAddressLevel(ByVal adr As ResultAnaly)

        ' The notice text is added after every level. It tells the user the place may be inexact
        ' and that clicking the message clears it.
        Dim strlevel As String = String.Empty, strHeader As String = "検索結果：", strNotice As String = "　検索された場所は、正確ではない可能性があります。（メッセージを消す場合は、メッセージをクリックしてください。）"

        ' A level not listed here leaves strlevel empty, so only the header and notice are shown.
        Select Case adr.LinkLevel
            Case Mamt.MamtEnum.LinkLevelEnum.KEN
                strlevel = "都道府県レベルです。"
            Case Mamt.MamtEnum.LinkLevelEnum.SHI
                strlevel = "市町村レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.OAZA
                strlevel = "大字レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.KOAZA
                strlevel = "小字レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.Guess_Oyaban
                strlevel = "恐らく親番レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.OyaBan
                strlevel = "親番レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.Gues_Koban
                strlevel = "恐らく小番レベル"
            Case Mamt.MamtEnum.LinkLevelEnum.KOBAN
                strlevel = "小番レベル"
        End Select

        Me.lblFindAddressLevel.Text = strHeader & strlevel & strNotice

        ' The message panel is expanded before the sum, so its height is included. The address
        ' strip's height is also added, and it is 0 while that strip is hidden.
        Me.SplitContainer5.Panel2Collapsed = False
        Me.SplitContainer1.SplitterDistance = Me.MenuStrip1.Height + Me.toolstripControl.Height + Me.toolstripDraw.Height + Me.toolstripShowText.Height _
                                              + Me.toolstripFindAddress.Height + Me.SplitContainer5.Panel2.Height

    End Sub

    ''' <summary>
    ''' Runs on the thread that raised the search engine's finish event, not on the UI thread.
    ''' </summary>
    Private Sub AddressAnalySearch_End(ByVal obj As Object, ByVal args As Mamt.Args.FindAddressAnalyFinishEventArgs)

        Dim data As Mamt.ResultsAnaly = args.AnalyResults
        If Not data Is Nothing Then
            'デリゲートを経由してUIスレッドを操作する
            Dim de As DeAddress = New DeAddress(AddressOf GetAddressInfo)
            ' Posted, not Invoked: while the form is still loading, Mono's InvokeRequired is False
            ' and Invoke would run GetAddressInfo, and its modal address list, on this thread.
            Me.BeginInvoke(de, New Object() {data})
        Else
            ' With no result, GetAddressInfo is never called, so the button is re-enabled here on
            ' the UI thread.
            Me.BeginInvoke(New MethodInvoker(Sub() Me.tsbFindAddress.Enabled = True))
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the display-text combo so its free-word row holds the current text, selects that
    ''' row, and renames the pin on the map to match.
    ''' </summary>
    Private Sub ChangeShowStringComboBoxFreeItem()

        'フリーワード項目があった場合のコンボボックスの挙動
        RemoveHandler Me.tscShowString.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged
        Me.tscShowString.ComboBox.DataSource = CreateShowStringDt(Me.tstShowString.Text)
        Me.tscShowString.ComboBox.DisplayMember = "Text" : Me.tscShowString.ComboBox.ValueMember = "Value"
        ' The last row is always the free-word row, as built by CreateShowStringDt.
        Me.tscShowString.SelectedIndex = Me.tscShowString.Items.Count - 1
        _freeword = Me.tstShowString.Text
        AddHandler Me.tscShowString.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged

        Dim customObj As BaseObject
        ' Only the first object with ID "PinPoint" is updated. Its offset is recalculated for the
        ' new title, and then the whole list is pushed back to the map.
        For Each customObj In _customList
            If customObj.ID = "PinPoint" Then
                CType(customObj, TextObject).Title = Me.tstShowString.Text
                CType(customObj, TextObject).Offset = GetTextObjectOffset(CType(customObj, TextObject).Title, IconType.Pin)
                Me.altalioMap.SetCustomData(_customList, False)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds the Text/Value rows for the display-text combo: stock number, optional stock code,
    ''' Address1, joined address, stock name, and finally the free word. That gives five rows, or
    ''' six with the stock code. GetMapConfig's index shift depends on this order.
    ''' </summary>
    Private Function CreateShowStringDt(Optional ByVal freeword As String = "") As DataTable

        Dim dt As New DataTable()

        dt.Columns.Add("Text", GetType(String)) : dt.Columns.Add("Value", GetType(String))
        dt.Rows.Add(New Object() {"物件番号", CommandLineControl.cmbInfo.StockNumber})

        If CommandLineControl.cmbInfo.IsUseStockCode Then
            dt.Rows.Add(New Object() {"物件コード", CommandLineControl.cmbInfo.StockCode})
        End If

        dt.Rows.Add(New Object() {"住所1", CommandLineControl.cmbInfo.Address1})
        dt.Rows.Add(New Object() {"住所1+住所2", GetAddress()})
        dt.Rows.Add(New Object() {"物件名", CommandLineControl.cmbInfo.StockName})
        dt.Rows.Add(New Object() {"フリーワード", freeword})

        Return dt

    End Function

    ''' <summary>
    ''' Joins Address1 and Address2, adding a hyphen only when a digit would meet a digit. For
    ''' example, "1-2" and "5" give "1-2-5", while "Chuo" and "1-2" give "Chuo1-2". The .NET \d also
    ''' matches full-width digits.
    ''' </summary>
    Private Function GetAddress() As String

        If Regex.IsMatch(CommandLineControl.cmbInfo.Address1, "\d$", RegexOptions.IgnoreCase) AndAlso Regex.IsMatch(CommandLineControl.cmbInfo.Address2, "^\d", RegexOptions.IgnoreCase) Then
            Return CommandLineControl.cmbInfo.Address1 & "-" & CommandLineControl.cmbInfo.Address2
        Else
            Return CommandLineControl.cmbInfo.Address1 & CommandLineControl.cmbInfo.Address2
        End If

    End Function

    ''' <summary>
    ''' Toggles the map's centre marker and keeps the menu check in step with it.
    ''' </summary>
    Private Sub ShowCenterMark()

        If Me.altalioMap.CenterMarker = False Then
            Me.altalioMap.CenterMarker = True
            Me.tsmiCenterMark.Checked = True
        Else
            Me.altalioMap.CenterMarker = False
            Me.tsmiCenterMark.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Centres the map on the first custom object with ID "Hit", and does nothing if there is none.
    ''' MoveMap's default also reapplies the scale from the scale box.
    ''' </summary>
    Private Sub MoveCenter()

        Dim customObj As BaseObject
        For Each customObj In _customList
            If customObj.ID = "Hit" Then
                MoveMap(CType(customObj, TextObject).Point)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' ポイント地点を指定のスケールにて中央へ移動する
    ''' </summary>
    ''' <param name="ptll">中央へ移動するポイント地点</param>
    Private Sub MoveMap(ByVal ptll As PointLL, Optional ByVal isScale As Boolean = True)

        Try
            If isScale = True Then
                Me.altalioMap.MapScale = CInt(IIf(_utxtScale.Text = "", 1000, _utxtScale.Text))
            End If
            Me.altalioMap.MapCenter = ptll
            Me.altalioMap.RePaint()
            GetMapScale()
        Catch ex As Exception
            MessageBox.Show("緯度経度の設定に失敗しました。", "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' 外部ブラウザでGoogleMapを表示する
    ''' </summary>
    ''' <param name="lat">googlemapで検索したい緯度</param>
    ''' <param name="lon">googlemapで検索したい経度</param>
    Private Sub ShowGoogleMap(ByVal lat As String, ByVal lon As String)

        Dim address As String = lat & "," & lon
        Dim url As String = "http://maps.google.co.jp/maps?hl=ja&q="
        url &= Uri.EscapeUriString(address) & "&lr=lang_ja&um=1&ie=UTF-8&sa=N&tab=wl&z=15"
        Process.Start(url)

    End Sub

    ''' <summary>
    ''' XMLファイルから設定値を読み込む
    ''' </summary>
    Private Sub GetMapConfig()

        Try
            Dim lat As String = XMLMapConfig.GetFields("Latitude")
            Dim lon As String = XMLMapConfig.GetFields("Longitude")

            '座標の確認
            If CheckLatLon(lat, lon) Then
                Dim ptll As PointLL = ConvertMillisecond(lat, lon)
                MoveMap(ptll, False)
                Me.statusLat.Text = "緯度：" & lat & "度" : Me.statusLon.Text = "経度：" & lon & "度"
            End If
            '縮尺の設定
            Me.altalioMap.MapScale = CInt(XMLMapConfig.GetFields("Scale"))

            '地図の配色の復元
            Dim results() As String = Me.altalioMap.EnumStyleName()
            If results IsNot Nothing Then
                For Each strResult As String In results
                    Me.tscPaletteStyle.Items.Add(strResult)
                Next
            End If
            ' The handler is attached before the saved palette is selected, so that selection
            ' raises it.
            AddHandler Me.tscPaletteStyle.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged
            Me.tscPaletteStyle.SelectedItem = Me.tscPaletteStyle.Items(CInt(XMLMapConfig.GetFields("Palette")))

            _freeword = XMLMapConfig.GetFields("FreeWord")
            Me.tscShowString.ComboBox.DataSource = CreateShowStringDt(_freeword)
            Me.tscShowString.ComboBox.DisplayMember = "Text" : Me.tscShowString.ComboBox.ValueMember = "Value"
            ' This handler is attached only after the DataSource is bound, so binding does not
            ' raise it.
            AddHandler Me.tscShowString.SelectedIndexChanged, AddressOf ToolStripComboBox_SelectedIndexChanged
            Dim index As Integer = CInt(XMLMapConfig.GetFields("ShowTextIndex"))
            ' The saved index counts the six-row list. Without the stock-code row, indexes 1 and
            ' above shift down by one; for example, a saved 2 (Address1) becomes 1.
            If CommandLineControl.cmbInfo.IsUseStockCode Then
                Me.tscShowString.SelectedIndex = index
            Else
                Me.tscShowString.SelectedIndex = If(index >= 1, index - 1, index)
            End If

            ' Called directly because SelectedIndexChanged is not raised when the index is already
            ' the saved value, such as 0.
            ToolStripComboBox_SelectedIndexChanged(Me.tscShowString, New System.EventArgs)

            'センターマークの有無
            If CInt(XMLMapConfig.GetFields("Centermark")) = 1 Then
                Me.tsmiCenterMark.Checked = True : Me.altalioMap.CenterMarker = True
            End If
            'ブックマークアイコン
            If CInt(XMLMapConfig.GetFields("BookmarkIcon")) = 1 Then
                Me.tsmiBookmarkIcon.Checked = True : Me.dropBookmarkIcon.Checked = True
            End If
            'GoogleMapアイコン
            If CInt(XMLMapConfig.GetFields("GooglemapIcon")) = 1 Then
                Me.tsmiGoogleMapIcon.Checked = True : Me.dropGoogleMapIcon.Checked = True
            End If

            'サイドバーの表示
            If CInt(XMLMapConfig.GetFields("Sidebar")) = 1 Then
                Me.SplitContainer2.Panel2Collapsed = False : Me.tsmiSidebar.Checked = True
            Else
                Me.SplitContainer2.Panel2Collapsed = True : Me.tsmiSidebar.Checked = False
            End If
            Me.tabSidebar.SelectTab(CInt(XMLMapConfig.GetFields("SelectTabpage")))

            'Googleマップの送る文字
            Me.txtGoogleMapText.Text = XMLMapConfig.GetFields("GoogleMapText")

            '吹出し文字情報の位置保存(ブックマーク)
            Select Case CInt(XMLMapConfig.GetFields("BookmarkTextAlign"))
                Case 1
                    Me.tsmiBookmarkTextAlignRight.Checked = True
                    Me.dropBookmarkTextAlignRight.Checked = True
                Case 2
                    Me.tsmiBookmarkTextAlignLeft.Checked = True
                    Me.dropBookmarkTextAlignLeft.Checked = True
                Case 3
                    Me.tsmiBookmarkTextAlignTop.Checked = True
                    Me.dropBookmarkTextAlignTop.Checked = True
                Case 4
                    Me.tsmiBookmarkTextAlignBottom.Checked = True
                    Me.dropBookmarkTextAlignBottom.Checked = True
            End Select

            '吹出し文字情報の位置保存(GoogleMap)
            Select Case CInt(XMLMapConfig.GetFields("GooglemapTextAlign"))
                Case 1
                    Me.tsmiGoogleMapTextAlignRight.Checked = True
                    Me.dropGoogleMapTextAlignRight.Checked = True
                Case 2
                    Me.tsmiGoogleMapTextAlignLeft.Checked = True
                    Me.dropGoogleMapTextAlignLeft.Checked = True
                Case 3
                    Me.tsmiGoogleMapTextAlignTop.Checked = True
                    Me.dropGoogleMapTextAlignTop.Checked = True
                Case 4
                    Me.tsmiGoogleMapTextAlignBottom.Checked = True
                    Me.dropGoogleMapTextAlignBottom.Checked = True
            End Select

            '吹出し文字情報の位置保存(計測)
            Select Case CInt(XMLMapConfig.GetFields("MeasureTextAlign"))
                Case 1
                    Me.tsmiDistanceTextAlignRight.Checked = True
                    Me.dropDistanceTextAlignRight.Checked = True
                Case 2
                    Me.tsmiDistanceTextAlignLeft.Checked = True
                    Me.dropDistanceTextAlignLeft.Checked = True
                Case 3
                    Me.tsmiDistanceTextAlignTop.Checked = True
                    Me.dropDistanceTextAlignTop.Checked = True
                Case 4
                    Me.tsmiDistanceTextAlignBottom.Checked = True
                    Me.dropDistanceTextAlignBottom.Checked = True
            End Select

            '拡大縮小のスケール値保存
            _utxtScale.Text = XMLMapConfig.GetFields("ReservedScale")

        Catch ex As Exception
            Logger.LogWrite(ex.Message, Logger.MessageType.Err, ex)
        End Try

    End Sub

End Class
