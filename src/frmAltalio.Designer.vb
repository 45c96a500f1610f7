Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAltalio))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripPanel1 = New System.Windows.Forms.ToolStripPanel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmipFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddMapImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmipControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMoveMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelectArea = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceMeasure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiDrawClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiBookmark = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPinpoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmipOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSidebar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFindAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMovePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmipShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShowIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBookmarkTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGoogleMapTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDistanceTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiCenterMark = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripControl = New System.Windows.Forms.ToolStrip()
        Me.tsbAddMapImage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMoveMap = New System.Windows.Forms.ToolStripButton()
        Me.tsbSelectArea = New System.Windows.Forms.ToolStripButton()
        Me.tsbDistanceMeasure = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbBookMark = New System.Windows.Forms.ToolStripButton()
        Me.tsbPinpoint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSidebar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tscPaletteStyle = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslScale = New System.Windows.Forms.ToolStripLabel()
        Me.toolstripDraw = New System.Windows.Forms.ToolStrip()
        Me.tsbMoveCenter = New System.Windows.Forms.ToolStripButton()
        Me.tslX = New System.Windows.Forms.ToolStripLabel()
        Me.tslY = New System.Windows.Forms.ToolStripLabel()
        Me.tslWidth = New System.Windows.Forms.ToolStripLabel()
        Me.tslHeight = New System.Windows.Forms.ToolStripLabel()
        Me.tsbChangeArea = New System.Windows.Forms.ToolStripButton()
        Me.tsbAreaClear = New System.Windows.Forms.ToolStripButton()
        Me.tsbUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsbRedo = New System.Windows.Forms.ToolStripButton()
        Me.tsbMeasureClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDrawClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.dropShowIcon = New System.Windows.Forms.ToolStripDropDownButton()
        Me.dropBookmarkIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropTextAlign = New System.Windows.Forms.ToolStripDropDownButton()
        Me.dropBookmarkTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropBookmarkTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropBookmarkTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropBookmarkTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropBookmarkTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropGoogleMapTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropDistanceTextAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropDistanceTextAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropDistanceTextAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropDistanceTextAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.dropDistanceTextAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripLL = New System.Windows.Forms.ToolStrip()
        Me.tslLat = New System.Windows.Forms.ToolStripLabel()
        Me.tslLon = New System.Windows.Forms.ToolStripLabel()
        Me.tsbMoveLL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel12 = New System.Windows.Forms.ToolStripLabel()
        Me.toolstripShowText = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.tscShowString = New System.Windows.Forms.ToolStripComboBox()
        Me.tstShowString = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbChangeShowText = New System.Windows.Forms.ToolStripButton()
        Me.toolstripFindAddress = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.tstFindAddress = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbFindAddress = New System.Windows.Forms.ToolStripButton()
        Me.tslAddress = New System.Windows.Forms.ToolStripLabel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblFindAddressLevel = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.statusLat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusLon = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusScale = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusAddress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status500000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status100000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status25000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status12000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status5000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status2500 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.status1000 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.altalioMap = New MpgMap.MpgMap()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.lblLocalInfoClose = New System.Windows.Forms.Label()
        Me.tabSidebar = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkPublicMember = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPublicGoogleMap = New System.Windows.Forms.Button()
        Me.btnPrivateGoogleMap = New System.Windows.Forms.Button()
        Me.btnChangeGoogleMap = New System.Windows.Forms.Button()
        Me.btnHitTestGoogleMap = New System.Windows.Forms.Button()
        Me.btnMoveGoogleMap = New System.Windows.Forms.Button()
        Me.lblGoogleMapLink = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtGoogleMapLon = New C_AltalioSim.UtilityTextBox()
        Me.txtGoogleMapLat = New C_AltalioSim.UtilityTextBox()
        Me.txtGoogleMapText = New C_AltalioSim.UtilityTextBox()
        Me.altalioContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.contextmenu25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu400 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu800 = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextmenu1600 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.ToolStripPanel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.toolstripControl.SuspendLayout()
        Me.toolstripDraw.SuspendLayout()
        Me.toolstripLL.SuspendLayout()
        Me.toolstripShowText.SuspendLayout()
        Me.toolstripFindAddress.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.tabSidebar.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.altalioContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1008, 730)
        Me.SplitContainer1.SplitterDistance = 244
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer5.IsSplitterFixed = True
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.ToolStripPanel1)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.BackColor = System.Drawing.Color.LightYellow
        Me.SplitContainer5.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer5.Panel2.Controls.Add(Me.lblFindAddressLevel)
        Me.SplitContainer5.Panel2MinSize = 30
        Me.SplitContainer5.Size = New System.Drawing.Size(1008, 244)
        Me.SplitContainer5.SplitterDistance = 210
        Me.SplitContainer5.TabIndex = 1
        Me.SplitContainer5.TabStop = False
        '
        'ToolStripPanel1
        '
        Me.ToolStripPanel1.Controls.Add(Me.MenuStrip1)
        Me.ToolStripPanel1.Controls.Add(Me.toolstripControl)
        Me.ToolStripPanel1.Controls.Add(Me.toolstripDraw)
        Me.ToolStripPanel1.Controls.Add(Me.toolstripShowText)
        Me.ToolStripPanel1.Controls.Add(Me.toolstripLL)
        Me.ToolStripPanel1.Controls.Add(Me.toolstripFindAddress)
        Me.ToolStripPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripPanel1.Name = "ToolStripPanel1"
        Me.ToolStripPanel1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ToolStripPanel1.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.ToolStripPanel1.Size = New System.Drawing.Size(1008, 210)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmipFile, Me.tsmipControl, Me.tsmipOption, Me.tsmipShow})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmipFile
        '
        Me.tsmipFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAddMapImage, Me.ToolStripSeparator3, Me.tsmiClose})
        Me.tsmipFile.Name = "tsmipFile"
        Me.tsmipFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmipFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmipFile.Text = "ファイル(&F)"
        '
        'tsmiAddMapImage
        '
        Me.tsmiAddMapImage.Image = CType(resources.GetObject("tsmiAddMapImage.Image"), System.Drawing.Image)
        Me.tsmiAddMapImage.Name = "tsmiAddMapImage"
        Me.tsmiAddMapImage.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiAddMapImage.Size = New System.Drawing.Size(208, 22)
        Me.tsmiAddMapImage.Text = "画像保存"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(205, 6)
        '
        'tsmiClose
        '
        Me.tsmiClose.Name = "tsmiClose"
        Me.tsmiClose.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmiClose.Size = New System.Drawing.Size(208, 22)
        Me.tsmiClose.Text = "閉じる"
        '
        'tsmipControl
        '
        Me.tsmipControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMoveMap, Me.tsmiSelectArea, Me.tsmiDistanceMeasure, Me.ToolStripSeparator6, Me.tsmiDrawClear, Me.ToolStripSeparator7, Me.tsmiBookmark, Me.tsmiPinpoint})
        Me.tsmipControl.Name = "tsmipControl"
        Me.tsmipControl.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmipControl.Size = New System.Drawing.Size(62, 22)
        Me.tsmipControl.Text = "操作(&C)"
        '
        'tsmiMoveMap
        '
        Me.tsmiMoveMap.Image = CType(resources.GetObject("tsmiMoveMap.Image"), System.Drawing.Image)
        Me.tsmiMoveMap.Name = "tsmiMoveMap"
        Me.tsmiMoveMap.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsmiMoveMap.Size = New System.Drawing.Size(232, 22)
        Me.tsmiMoveMap.Text = "地図移動"
        '
        'tsmiSelectArea
        '
        Me.tsmiSelectArea.Image = CType(resources.GetObject("tsmiSelectArea.Image"), System.Drawing.Image)
        Me.tsmiSelectArea.Name = "tsmiSelectArea"
        Me.tsmiSelectArea.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmiSelectArea.Size = New System.Drawing.Size(232, 22)
        Me.tsmiSelectArea.Text = "範囲選択"
        '
        'tsmiDistanceMeasure
        '
        Me.tsmiDistanceMeasure.Image = CType(resources.GetObject("tsmiDistanceMeasure.Image"), System.Drawing.Image)
        Me.tsmiDistanceMeasure.Name = "tsmiDistanceMeasure"
        Me.tsmiDistanceMeasure.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsmiDistanceMeasure.Size = New System.Drawing.Size(232, 22)
        Me.tsmiDistanceMeasure.Text = "距離計測"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(229, 6)
        '
        'tsmiDrawClear
        '
        Me.tsmiDrawClear.Image = CType(resources.GetObject("tsmiDrawClear.Image"), System.Drawing.Image)
        Me.tsmiDrawClear.Name = "tsmiDrawClear"
        Me.tsmiDrawClear.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmiDrawClear.Size = New System.Drawing.Size(232, 22)
        Me.tsmiDrawClear.Text = "描画クリア"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(229, 6)
        '
        'tsmiBookmark
        '
        Me.tsmiBookmark.Image = CType(resources.GetObject("tsmiBookmark.Image"), System.Drawing.Image)
        Me.tsmiBookmark.Name = "tsmiBookmark"
        Me.tsmiBookmark.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsmiBookmark.Size = New System.Drawing.Size(232, 22)
        Me.tsmiBookmark.Text = "ブックマーク"
        '
        'tsmiPinpoint
        '
        Me.tsmiPinpoint.Image = CType(resources.GetObject("tsmiPinpoint.Image"), System.Drawing.Image)
        Me.tsmiPinpoint.Name = "tsmiPinpoint"
        Me.tsmiPinpoint.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiPinpoint.Size = New System.Drawing.Size(232, 22)
        Me.tsmiPinpoint.Text = "ピンポイント"
        '
        'tsmipOption
        '
        Me.tsmipOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSidebar, Me.ToolStripSeparator8, Me.tsmiFindAddress, Me.tsmiMovePoint})
        Me.tsmipOption.Name = "tsmipOption"
        Me.tsmipOption.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmipOption.Size = New System.Drawing.Size(99, 22)
        Me.tsmipOption.Text = "オプション(&O)"
        '
        'tsmiSidebar
        '
        Me.tsmiSidebar.Image = CType(resources.GetObject("tsmiSidebar.Image"), System.Drawing.Image)
        Me.tsmiSidebar.Name = "tsmiSidebar"
        Me.tsmiSidebar.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiSidebar.Size = New System.Drawing.Size(223, 22)
        Me.tsmiSidebar.Text = "サイドバー"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(220, 6)
        '
        'tsmiFindAddress
        '
        Me.tsmiFindAddress.Image = CType(resources.GetObject("tsmiFindAddress.Image"), System.Drawing.Image)
        Me.tsmiFindAddress.Name = "tsmiFindAddress"
        Me.tsmiFindAddress.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiFindAddress.Size = New System.Drawing.Size(223, 22)
        Me.tsmiFindAddress.Text = "住所検索"
        '
        'tsmiMovePoint
        '
        Me.tsmiMovePoint.Image = CType(resources.GetObject("tsmiMovePoint.Image"), System.Drawing.Image)
        Me.tsmiMovePoint.Name = "tsmiMovePoint"
        Me.tsmiMovePoint.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsmiMovePoint.Size = New System.Drawing.Size(223, 22)
        Me.tsmiMovePoint.Text = "ポイント移動"
        '
        'tsmipShow
        '
        Me.tsmipShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShowIcon, Me.tsmiTextAlign, Me.ToolStripSeparator9, Me.tsmiCenterMark})
        Me.tsmipShow.Name = "tsmipShow"
        Me.tsmipShow.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmipShow.Size = New System.Drawing.Size(62, 22)
        Me.tsmipShow.Text = "表示(&V)"
        '
        'tsmiShowIcon
        '
        Me.tsmiShowIcon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBookmarkIcon, Me.tsmiGoogleMapIcon})
        Me.tsmiShowIcon.Name = "tsmiShowIcon"
        Me.tsmiShowIcon.Size = New System.Drawing.Size(160, 22)
        Me.tsmiShowIcon.Text = "アイコン表示"
        '
        'tsmiBookmarkIcon
        '
        Me.tsmiBookmarkIcon.Name = "tsmiBookmarkIcon"
        Me.tsmiBookmarkIcon.Size = New System.Drawing.Size(225, 22)
        Me.tsmiBookmarkIcon.Text = "ブックマーク/ピンポイント"
        '
        'tsmiGoogleMapIcon
        '
        Me.tsmiGoogleMapIcon.Name = "tsmiGoogleMapIcon"
        Me.tsmiGoogleMapIcon.Size = New System.Drawing.Size(225, 22)
        Me.tsmiGoogleMapIcon.Text = "緯度経度の登録位置"
        '
        'tsmiTextAlign
        '
        Me.tsmiTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBookmarkTextAlign, Me.tsmiGoogleMapTextAlign, Me.tsmiDistanceTextAlign})
        Me.tsmiTextAlign.Name = "tsmiTextAlign"
        Me.tsmiTextAlign.Size = New System.Drawing.Size(160, 22)
        Me.tsmiTextAlign.Text = "テキスト方向"
        '
        'tsmiBookmarkTextAlign
        '
        Me.tsmiBookmarkTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBookmarkTextAlignRight, Me.tsmiBookmarkTextAlignLeft, Me.tsmiBookmarkTextAlignTop, Me.tsmiBookmarkTextAlignBottom})
        Me.tsmiBookmarkTextAlign.Name = "tsmiBookmarkTextAlign"
        Me.tsmiBookmarkTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.tsmiBookmarkTextAlign.Text = "ブックマーク/ピンポイント"
        '
        'tsmiBookmarkTextAlignRight
        '
        Me.tsmiBookmarkTextAlignRight.Name = "tsmiBookmarkTextAlignRight"
        Me.tsmiBookmarkTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.tsmiBookmarkTextAlignRight.Text = "右"
        '
        'tsmiBookmarkTextAlignLeft
        '
        Me.tsmiBookmarkTextAlignLeft.Name = "tsmiBookmarkTextAlignLeft"
        Me.tsmiBookmarkTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.tsmiBookmarkTextAlignLeft.Text = "左"
        '
        'tsmiBookmarkTextAlignTop
        '
        Me.tsmiBookmarkTextAlignTop.Name = "tsmiBookmarkTextAlignTop"
        Me.tsmiBookmarkTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.tsmiBookmarkTextAlignTop.Text = "上"
        '
        'tsmiBookmarkTextAlignBottom
        '
        Me.tsmiBookmarkTextAlignBottom.Name = "tsmiBookmarkTextAlignBottom"
        Me.tsmiBookmarkTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.tsmiBookmarkTextAlignBottom.Text = "下"
        '
        'tsmiGoogleMapTextAlign
        '
        Me.tsmiGoogleMapTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGoogleMapTextAlignRight, Me.tsmiGoogleMapTextAlignLeft, Me.tsmiGoogleMapTextAlignTop, Me.tsmiGoogleMapTextAlignBottom})
        Me.tsmiGoogleMapTextAlign.Name = "tsmiGoogleMapTextAlign"
        Me.tsmiGoogleMapTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.tsmiGoogleMapTextAlign.Text = "緯度経度の登録位置"
        '
        'tsmiGoogleMapTextAlignRight
        '
        Me.tsmiGoogleMapTextAlignRight.Name = "tsmiGoogleMapTextAlignRight"
        Me.tsmiGoogleMapTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.tsmiGoogleMapTextAlignRight.Text = "右"
        '
        'tsmiGoogleMapTextAlignLeft
        '
        Me.tsmiGoogleMapTextAlignLeft.Name = "tsmiGoogleMapTextAlignLeft"
        Me.tsmiGoogleMapTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.tsmiGoogleMapTextAlignLeft.Text = "左"
        '
        'tsmiGoogleMapTextAlignTop
        '
        Me.tsmiGoogleMapTextAlignTop.Name = "tsmiGoogleMapTextAlignTop"
        Me.tsmiGoogleMapTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.tsmiGoogleMapTextAlignTop.Text = "上"
        '
        'tsmiGoogleMapTextAlignBottom
        '
        Me.tsmiGoogleMapTextAlignBottom.Name = "tsmiGoogleMapTextAlignBottom"
        Me.tsmiGoogleMapTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.tsmiGoogleMapTextAlignBottom.Text = "下"
        '
        'tsmiDistanceTextAlign
        '
        Me.tsmiDistanceTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDistanceTextAlignRight, Me.tsmiDistanceTextAlignLeft, Me.tsmiDistanceTextAlignTop, Me.tsmiDistanceTextAlignBottom})
        Me.tsmiDistanceTextAlign.Name = "tsmiDistanceTextAlign"
        Me.tsmiDistanceTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.tsmiDistanceTextAlign.Text = "距離計測"
        '
        'tsmiDistanceTextAlignRight
        '
        Me.tsmiDistanceTextAlignRight.Name = "tsmiDistanceTextAlignRight"
        Me.tsmiDistanceTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.tsmiDistanceTextAlignRight.Text = "右"
        '
        'tsmiDistanceTextAlignLeft
        '
        Me.tsmiDistanceTextAlignLeft.Name = "tsmiDistanceTextAlignLeft"
        Me.tsmiDistanceTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.tsmiDistanceTextAlignLeft.Text = "左"
        '
        'tsmiDistanceTextAlignTop
        '
        Me.tsmiDistanceTextAlignTop.Name = "tsmiDistanceTextAlignTop"
        Me.tsmiDistanceTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.tsmiDistanceTextAlignTop.Text = "上"
        '
        'tsmiDistanceTextAlignBottom
        '
        Me.tsmiDistanceTextAlignBottom.Name = "tsmiDistanceTextAlignBottom"
        Me.tsmiDistanceTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.tsmiDistanceTextAlignBottom.Text = "下"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(157, 6)
        '
        'tsmiCenterMark
        '
        Me.tsmiCenterMark.Name = "tsmiCenterMark"
        Me.tsmiCenterMark.Size = New System.Drawing.Size(160, 22)
        Me.tsmiCenterMark.Text = "センターマーク"
        '
        'toolstripControl
        '
        Me.toolstripControl.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstripControl.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddMapImage, Me.ToolStripSeparator1, Me.tsbMoveMap, Me.tsbSelectArea, Me.tsbDistanceMeasure, Me.ToolStripSeparator4, Me.tsbBookMark, Me.tsbPinpoint, Me.ToolStripSeparator5, Me.tsbSidebar, Me.ToolStripSeparator2, Me.ToolStripLabel1, Me.tscPaletteStyle, Me.ToolStripSeparator12, Me.tslScale})
        Me.toolstripControl.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolstripControl.Location = New System.Drawing.Point(0, 26)
        Me.toolstripControl.Name = "toolstripControl"
        Me.toolstripControl.Size = New System.Drawing.Size(1008, 40)
        Me.toolstripControl.Stretch = True
        Me.toolstripControl.TabIndex = 1
        '
        'tsbAddMapImage
        '
        Me.tsbAddMapImage.AutoSize = False
        Me.tsbAddMapImage.Image = CType(resources.GetObject("tsbAddMapImage.Image"), System.Drawing.Image)
        Me.tsbAddMapImage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddMapImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddMapImage.Name = "tsbAddMapImage"
        Me.tsbAddMapImage.Size = New System.Drawing.Size(76, 37)
        Me.tsbAddMapImage.Text = "画像保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'tsbMoveMap
        '
        Me.tsbMoveMap.AutoSize = False
        Me.tsbMoveMap.Image = CType(resources.GetObject("tsbMoveMap.Image"), System.Drawing.Image)
        Me.tsbMoveMap.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMoveMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveMap.Name = "tsbMoveMap"
        Me.tsbMoveMap.Size = New System.Drawing.Size(76, 37)
        Me.tsbMoveMap.Text = "地図移動"
        '
        'tsbSelectArea
        '
        Me.tsbSelectArea.AutoSize = False
        Me.tsbSelectArea.Image = CType(resources.GetObject("tsbSelectArea.Image"), System.Drawing.Image)
        Me.tsbSelectArea.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSelectArea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectArea.Name = "tsbSelectArea"
        Me.tsbSelectArea.Size = New System.Drawing.Size(76, 37)
        Me.tsbSelectArea.Text = "範囲選択"
        '
        'tsbDistanceMeasure
        '
        Me.tsbDistanceMeasure.AutoSize = False
        Me.tsbDistanceMeasure.Image = CType(resources.GetObject("tsbDistanceMeasure.Image"), System.Drawing.Image)
        Me.tsbDistanceMeasure.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDistanceMeasure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDistanceMeasure.Name = "tsbDistanceMeasure"
        Me.tsbDistanceMeasure.Size = New System.Drawing.Size(76, 37)
        Me.tsbDistanceMeasure.Text = "距離計測"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'tsbBookMark
        '
        Me.tsbBookMark.AutoSize = False
        Me.tsbBookMark.Image = CType(resources.GetObject("tsbBookMark.Image"), System.Drawing.Image)
        Me.tsbBookMark.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbBookMark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBookMark.Name = "tsbBookMark"
        Me.tsbBookMark.Size = New System.Drawing.Size(100, 37)
        Me.tsbBookMark.Text = "ブックマーク"
        '
        'tsbPinpoint
        '
        Me.tsbPinpoint.AutoSize = False
        Me.tsbPinpoint.Image = CType(resources.GetObject("tsbPinpoint.Image"), System.Drawing.Image)
        Me.tsbPinpoint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPinpoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPinpoint.Name = "tsbPinpoint"
        Me.tsbPinpoint.Size = New System.Drawing.Size(100, 37)
        Me.tsbPinpoint.Text = "ピンポイント"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 40)
        '
        'tsbSidebar
        '
        Me.tsbSidebar.AutoSize = False
        Me.tsbSidebar.Image = CType(resources.GetObject("tsbSidebar.Image"), System.Drawing.Image)
        Me.tsbSidebar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSidebar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSidebar.Name = "tsbSidebar"
        Me.tsbSidebar.Size = New System.Drawing.Size(88, 37)
        Me.tsbSidebar.Text = "サイドバー"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = False
        Me.ToolStripLabel1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(56, 37)
        Me.ToolStripLabel1.Text = "スタイル"
        '
        'tscPaletteStyle
        '
        Me.tscPaletteStyle.AutoSize = False
        Me.tscPaletteStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscPaletteStyle.Name = "tscPaletteStyle"
        Me.tscPaletteStyle.Size = New System.Drawing.Size(121, 26)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 40)
        '
        'tslScale
        '
        Me.tslScale.Name = "tslScale"
        Me.tslScale.Size = New System.Drawing.Size(56, 37)
        Me.tslScale.Text = "指定縮尺"
        '
        'toolstripDraw
        '
        Me.toolstripDraw.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstripDraw.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripDraw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMoveCenter, Me.tslX, Me.tslY, Me.tslWidth, Me.tslHeight, Me.tsbChangeArea, Me.tsbAreaClear, Me.tsbUndo, Me.tsbRedo, Me.tsbMeasureClear, Me.ToolStripSeparator10, Me.tsbDrawClear, Me.ToolStripSeparator11, Me.dropShowIcon, Me.dropTextAlign})
        Me.toolstripDraw.Location = New System.Drawing.Point(0, 66)
        Me.toolstripDraw.Name = "toolstripDraw"
        Me.toolstripDraw.Size = New System.Drawing.Size(1008, 40)
        Me.toolstripDraw.Stretch = True
        Me.toolstripDraw.TabIndex = 1
        '
        'tsbMoveCenter
        '
        Me.tsbMoveCenter.AutoSize = False
        Me.tsbMoveCenter.Image = CType(resources.GetObject("tsbMoveCenter.Image"), System.Drawing.Image)
        Me.tsbMoveCenter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMoveCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveCenter.Name = "tsbMoveCenter"
        Me.tsbMoveCenter.Size = New System.Drawing.Size(100, 37)
        Me.tsbMoveCenter.Text = "センター移動"
        '
        'tslX
        '
        Me.tslX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslX.Name = "tslX"
        Me.tslX.Size = New System.Drawing.Size(39, 37)
        Me.tslX.Text = "始点x"
        '
        'tslY
        '
        Me.tslY.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslY.Name = "tslY"
        Me.tslY.Size = New System.Drawing.Size(40, 37)
        Me.tslY.Text = "始点Y"
        '
        'tslWidth
        '
        Me.tslWidth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslWidth.Name = "tslWidth"
        Me.tslWidth.Size = New System.Drawing.Size(20, 37)
        Me.tslWidth.Text = "幅"
        '
        'tslHeight
        '
        Me.tslHeight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslHeight.Name = "tslHeight"
        Me.tslHeight.Size = New System.Drawing.Size(32, 37)
        Me.tslHeight.Text = "高さ"
        '
        'tsbChangeArea
        '
        Me.tsbChangeArea.AutoSize = False
        Me.tsbChangeArea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbChangeArea.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbChangeArea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChangeArea.Name = "tsbChangeArea"
        Me.tsbChangeArea.Size = New System.Drawing.Size(60, 37)
        Me.tsbChangeArea.Text = "範囲変更"
        '
        'tsbAreaClear
        '
        Me.tsbAreaClear.AutoSize = False
        Me.tsbAreaClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAreaClear.Image = CType(resources.GetObject("tsbAreaClear.Image"), System.Drawing.Image)
        Me.tsbAreaClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAreaClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAreaClear.Name = "tsbAreaClear"
        Me.tsbAreaClear.Size = New System.Drawing.Size(72, 37)
        Me.tsbAreaClear.Text = "範囲クリア"
        '
        'tsbUndo
        '
        Me.tsbUndo.AutoSize = False
        Me.tsbUndo.Image = My.Resources.Resources.EditUndo
        Me.tsbUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUndo.Name = "tsbUndo"
        Me.tsbUndo.Size = New System.Drawing.Size(76, 37)
        Me.tsbUndo.Text = "元に戻す"
        '
        'tsbRedo
        '
        Me.tsbRedo.AutoSize = False
        Me.tsbRedo.Image = My.Resources.Resources.EditRedo
        Me.tsbRedo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRedo.Name = "tsbRedo"
        Me.tsbRedo.Size = New System.Drawing.Size(76, 37)
        Me.tsbRedo.Text = "やり直し"
        '
        'tsbMeasureClear
        '
        Me.tsbMeasureClear.AutoSize = False
        Me.tsbMeasureClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbMeasureClear.Image = CType(resources.GetObject("tsbMeasureClear.Image"), System.Drawing.Image)
        Me.tsbMeasureClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMeasureClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMeasureClear.Name = "tsbMeasureClear"
        Me.tsbMeasureClear.Size = New System.Drawing.Size(88, 37)
        Me.tsbMeasureClear.Text = "計測クリア"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 40)
        '
        'tsbDrawClear
        '
        Me.tsbDrawClear.AutoSize = False
        Me.tsbDrawClear.Image = CType(resources.GetObject("tsbDrawClear.Image"), System.Drawing.Image)
        Me.tsbDrawClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDrawClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawClear.Name = "tsbDrawClear"
        Me.tsbDrawClear.Size = New System.Drawing.Size(88, 37)
        Me.tsbDrawClear.Text = "描画クリア"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 40)
        '
        'dropShowIcon
        '
        Me.dropShowIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.dropShowIcon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dropBookmarkIcon, Me.dropGoogleMapIcon})
        Me.dropShowIcon.Image = CType(resources.GetObject("dropShowIcon.Image"), System.Drawing.Image)
        Me.dropShowIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.dropShowIcon.Name = "dropShowIcon"
        Me.dropShowIcon.Size = New System.Drawing.Size(93, 37)
        Me.dropShowIcon.Text = "アイコン表示"
        '
        'dropBookmarkIcon
        '
        Me.dropBookmarkIcon.Name = "dropBookmarkIcon"
        Me.dropBookmarkIcon.Size = New System.Drawing.Size(225, 22)
        Me.dropBookmarkIcon.Text = "ブックマーク/ピンポイント"
        '
        'dropGoogleMapIcon
        '
        Me.dropGoogleMapIcon.Name = "dropGoogleMapIcon"
        Me.dropGoogleMapIcon.Size = New System.Drawing.Size(225, 22)
        Me.dropGoogleMapIcon.Text = "緯度経度の登録位置"
        '
        'dropTextAlign
        '
        Me.dropTextAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.dropTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dropBookmarkTextAlign, Me.dropGoogleMapTextAlign, Me.dropDistanceTextAlign})
        Me.dropTextAlign.Image = CType(resources.GetObject("dropTextAlign.Image"), System.Drawing.Image)
        Me.dropTextAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.dropTextAlign.Name = "dropTextAlign"
        Me.dropTextAlign.Size = New System.Drawing.Size(93, 37)
        Me.dropTextAlign.Text = "テキスト方向"
        '
        'dropBookmarkTextAlign
        '
        Me.dropBookmarkTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dropBookmarkTextAlignRight, Me.dropBookmarkTextAlignLeft, Me.dropBookmarkTextAlignTop, Me.dropBookmarkTextAlignBottom})
        Me.dropBookmarkTextAlign.Name = "dropBookmarkTextAlign"
        Me.dropBookmarkTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.dropBookmarkTextAlign.Text = "ブックマーク/ピンポイント"
        '
        'dropBookmarkTextAlignRight
        '
        Me.dropBookmarkTextAlignRight.Name = "dropBookmarkTextAlignRight"
        Me.dropBookmarkTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.dropBookmarkTextAlignRight.Text = "右"
        '
        'dropBookmarkTextAlignLeft
        '
        Me.dropBookmarkTextAlignLeft.Name = "dropBookmarkTextAlignLeft"
        Me.dropBookmarkTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.dropBookmarkTextAlignLeft.Text = "左"
        '
        'dropBookmarkTextAlignTop
        '
        Me.dropBookmarkTextAlignTop.Name = "dropBookmarkTextAlignTop"
        Me.dropBookmarkTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.dropBookmarkTextAlignTop.Text = "上"
        '
        'dropBookmarkTextAlignBottom
        '
        Me.dropBookmarkTextAlignBottom.Name = "dropBookmarkTextAlignBottom"
        Me.dropBookmarkTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.dropBookmarkTextAlignBottom.Text = "下"
        '
        'dropGoogleMapTextAlign
        '
        Me.dropGoogleMapTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dropGoogleMapTextAlignRight, Me.dropGoogleMapTextAlignLeft, Me.dropGoogleMapTextAlignTop, Me.dropGoogleMapTextAlignBottom})
        Me.dropGoogleMapTextAlign.Name = "dropGoogleMapTextAlign"
        Me.dropGoogleMapTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.dropGoogleMapTextAlign.Text = "緯度経度の登録位置"
        '
        'dropGoogleMapTextAlignRight
        '
        Me.dropGoogleMapTextAlignRight.Name = "dropGoogleMapTextAlignRight"
        Me.dropGoogleMapTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.dropGoogleMapTextAlignRight.Text = "右"
        '
        'dropGoogleMapTextAlignLeft
        '
        Me.dropGoogleMapTextAlignLeft.Name = "dropGoogleMapTextAlignLeft"
        Me.dropGoogleMapTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.dropGoogleMapTextAlignLeft.Text = "左"
        '
        'dropGoogleMapTextAlignTop
        '
        Me.dropGoogleMapTextAlignTop.Name = "dropGoogleMapTextAlignTop"
        Me.dropGoogleMapTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.dropGoogleMapTextAlignTop.Text = "上"
        '
        'dropGoogleMapTextAlignBottom
        '
        Me.dropGoogleMapTextAlignBottom.Name = "dropGoogleMapTextAlignBottom"
        Me.dropGoogleMapTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.dropGoogleMapTextAlignBottom.Text = "下"
        '
        'dropDistanceTextAlign
        '
        Me.dropDistanceTextAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dropDistanceTextAlignRight, Me.dropDistanceTextAlignLeft, Me.dropDistanceTextAlignTop, Me.dropDistanceTextAlignBottom})
        Me.dropDistanceTextAlign.Name = "dropDistanceTextAlign"
        Me.dropDistanceTextAlign.Size = New System.Drawing.Size(225, 22)
        Me.dropDistanceTextAlign.Text = "距離計測"
        '
        'dropDistanceTextAlignRight
        '
        Me.dropDistanceTextAlignRight.Name = "dropDistanceTextAlignRight"
        Me.dropDistanceTextAlignRight.Size = New System.Drawing.Size(88, 22)
        Me.dropDistanceTextAlignRight.Text = "右"
        '
        'dropDistanceTextAlignLeft
        '
        Me.dropDistanceTextAlignLeft.Name = "dropDistanceTextAlignLeft"
        Me.dropDistanceTextAlignLeft.Size = New System.Drawing.Size(88, 22)
        Me.dropDistanceTextAlignLeft.Text = "左"
        '
        'dropDistanceTextAlignTop
        '
        Me.dropDistanceTextAlignTop.Name = "dropDistanceTextAlignTop"
        Me.dropDistanceTextAlignTop.Size = New System.Drawing.Size(88, 22)
        Me.dropDistanceTextAlignTop.Text = "上"
        '
        'dropDistanceTextAlignBottom
        '
        Me.dropDistanceTextAlignBottom.Name = "dropDistanceTextAlignBottom"
        Me.dropDistanceTextAlignBottom.Size = New System.Drawing.Size(88, 22)
        Me.dropDistanceTextAlignBottom.Text = "下"
        '
        'toolstripLL
        '
        Me.toolstripLL.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstripLL.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripLL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslLat, Me.tslLon, Me.tsbMoveLL, Me.ToolStripLabel12})
        Me.toolstripLL.Location = New System.Drawing.Point(0, 146)
        Me.toolstripLL.Name = "toolstripLL"
        Me.toolstripLL.Size = New System.Drawing.Size(1008, 40)
        Me.toolstripLL.Stretch = True
        Me.toolstripLL.TabIndex = 1
        '
        'tslLat
        '
        Me.tslLat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslLat.Name = "tslLat"
        Me.tslLat.Size = New System.Drawing.Size(32, 37)
        Me.tslLat.Text = "緯度"
        '
        'tslLon
        '
        Me.tslLon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslLon.Name = "tslLon"
        Me.tslLon.Size = New System.Drawing.Size(32, 37)
        Me.tslLon.Text = "経度"
        '
        'tsbMoveLL
        '
        Me.tsbMoveLL.AutoSize = False
        Me.tsbMoveLL.Image = CType(resources.GetObject("tsbMoveLL.Image"), System.Drawing.Image)
        Me.tsbMoveLL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbMoveLL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveLL.Name = "tsbMoveLL"
        Me.tsbMoveLL.Size = New System.Drawing.Size(52, 37)
        Me.tsbMoveLL.Text = "移動"
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(248, 37)
        Me.ToolStripLabel12.Text = "世界測地系の度表示形式で入力してください"
        '
        'toolstripShowText
        '
        Me.toolstripShowText.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstripShowText.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripShowText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.tscShowString, Me.tstShowString, Me.tsbChangeShowText})
        Me.toolstripShowText.Location = New System.Drawing.Point(0, 106)
        Me.toolstripShowText.Name = "toolstripShowText"
        Me.toolstripShowText.Size = New System.Drawing.Size(1008, 40)
        Me.toolstripShowText.Stretch = True
        Me.toolstripShowText.TabIndex = 1
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(68, 37)
        Me.ToolStripLabel3.Text = "表示文字列"
        '
        'tscShowString
        '
        Me.tscShowString.AutoSize = False
        Me.tscShowString.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscShowString.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tscShowString.Name = "tscShowString"
        Me.tscShowString.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.tscShowString.Size = New System.Drawing.Size(120, 26)
        '
        'tstShowString
        '
        Me.tstShowString.AutoSize = False
        Me.tstShowString.Name = "tstShowString"
        Me.tstShowString.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tstShowString.Size = New System.Drawing.Size(350, 40)
        '
        'tsbChangeShowText
        '
        Me.tsbChangeShowText.AutoSize = False
        Me.tsbChangeShowText.Image = CType(resources.GetObject("tsbChangeShowText.Image"), System.Drawing.Image)
        Me.tsbChangeShowText.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbChangeShowText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChangeShowText.Name = "tsbChangeShowText"
        Me.tsbChangeShowText.Size = New System.Drawing.Size(52, 37)
        Me.tsbChangeShowText.Text = "変更"
        '
        'toolstripFindAddress
        '
        Me.toolstripFindAddress.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstripFindAddress.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripFindAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel7, Me.tstFindAddress, Me.tsbFindAddress, Me.tslAddress})
        Me.toolstripFindAddress.Location = New System.Drawing.Point(0, 186)
        Me.toolstripFindAddress.Name = "toolstripFindAddress"
        Me.toolstripFindAddress.Size = New System.Drawing.Size(1008, 40)
        Me.toolstripFindAddress.Stretch = True
        Me.toolstripFindAddress.TabIndex = 1
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(56, 37)
        Me.ToolStripLabel7.Text = "検索住所"
        '
        'tstFindAddress
        '
        Me.tstFindAddress.AutoSize = False
        Me.tstFindAddress.Name = "tstFindAddress"
        Me.tstFindAddress.Size = New System.Drawing.Size(450, 40)
        '
        'tsbFindAddress
        '
        Me.tsbFindAddress.AutoSize = False
        Me.tsbFindAddress.Image = CType(resources.GetObject("tsbFindAddress.Image"), System.Drawing.Image)
        Me.tsbFindAddress.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFindAddress.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFindAddress.Name = "tsbFindAddress"
        Me.tsbFindAddress.Size = New System.Drawing.Size(52, 37)
        Me.tsbFindAddress.Text = "検索"
        '
        'tslAddress
        '
        Me.tslAddress.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslAddress.Name = "tslAddress"
        Me.tslAddress.Size = New System.Drawing.Size(236, 37)
        Me.tslAddress.Text = "住所入力後、検索ボタンをクリックします"
        '
        'Label8
        '
        Me.Label8.Image = CType(resources.GetObject("Label8.Image"), System.Drawing.Image)
        Me.Label8.Location = New System.Drawing.Point(12, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFindAddressLevel
        '
        Me.lblFindAddressLevel.AutoSize = True
        Me.lblFindAddressLevel.Location = New System.Drawing.Point(43, 9)
        Me.lblFindAddressLevel.Name = "lblFindAddressLevel"
        Me.lblFindAddressLevel.Size = New System.Drawing.Size(82, 12)
        Me.lblFindAddressLevel.TabIndex = 0
        Me.lblFindAddressLevel.Text = "検索結果レベル"
        Me.lblFindAddressLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusLat, Me.statusLon, Me.statusScale, Me.statusAddress, Me.status500000, Me.status100000, Me.status25000, Me.status12000, Me.status5000, Me.status2500, Me.status1000})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 455)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 27)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'statusLat
        '
        Me.statusLat.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.statusLat.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.statusLat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.statusLat.Name = "statusLat"
        Me.statusLat.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.statusLat.Size = New System.Drawing.Size(58, 22)
        Me.statusLat.Text = "緯度："
        '
        'statusLon
        '
        Me.statusLon.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.statusLon.Name = "statusLon"
        Me.statusLon.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.statusLon.Size = New System.Drawing.Size(68, 22)
        Me.statusLon.Text = "経度："
        '
        'statusScale
        '
        Me.statusScale.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.statusScale.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.statusScale.Name = "statusScale"
        Me.statusScale.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.statusScale.Size = New System.Drawing.Size(68, 22)
        Me.statusScale.Text = "縮尺："
        '
        'statusAddress
        '
        Me.statusAddress.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.statusAddress.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.statusAddress.Name = "statusAddress"
        Me.statusAddress.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.statusAddress.Size = New System.Drawing.Size(56, 22)
        Me.statusAddress.Text = "住所"
        '
        'status500000
        '
        Me.status500000.BackColor = System.Drawing.Color.DimGray
        Me.status500000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status500000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status500000.ForeColor = System.Drawing.Color.White
        Me.status500000.Name = "status500000"
        Me.status500000.Size = New System.Drawing.Size(66, 22)
        Me.status500000.Text = "1/500000"
        '
        'status100000
        '
        Me.status100000.BackColor = System.Drawing.Color.DimGray
        Me.status100000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status100000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status100000.ForeColor = System.Drawing.Color.White
        Me.status100000.Name = "status100000"
        Me.status100000.Size = New System.Drawing.Size(66, 22)
        Me.status100000.Text = "1/100000"
        '
        'status25000
        '
        Me.status25000.BackColor = System.Drawing.Color.DimGray
        Me.status25000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status25000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status25000.ForeColor = System.Drawing.Color.White
        Me.status25000.Name = "status25000"
        Me.status25000.Size = New System.Drawing.Size(59, 22)
        Me.status25000.Text = "1/25000"
        '
        'status12000
        '
        Me.status12000.BackColor = System.Drawing.Color.DimGray
        Me.status12000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status12000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status12000.ForeColor = System.Drawing.Color.White
        Me.status12000.Name = "status12000"
        Me.status12000.Size = New System.Drawing.Size(59, 22)
        Me.status12000.Text = "1/12000"
        '
        'status5000
        '
        Me.status5000.BackColor = System.Drawing.Color.DimGray
        Me.status5000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status5000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status5000.ForeColor = System.Drawing.Color.White
        Me.status5000.Name = "status5000"
        Me.status5000.Size = New System.Drawing.Size(52, 22)
        Me.status5000.Text = "1/5000"
        '
        'status2500
        '
        Me.status2500.BackColor = System.Drawing.Color.DimGray
        Me.status2500.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status2500.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status2500.ForeColor = System.Drawing.Color.White
        Me.status2500.Name = "status2500"
        Me.status2500.Size = New System.Drawing.Size(52, 22)
        Me.status2500.Text = "1/2500"
        '
        'status1000
        '
        Me.status1000.BackColor = System.Drawing.Color.DimGray
        Me.status1000.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.status1000.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.status1000.ForeColor = System.Drawing.Color.White
        Me.status1000.Name = "status1000"
        Me.status1000.Size = New System.Drawing.Size(52, 22)
        Me.status1000.Text = "1/1000"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.altalioMap)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Panel2MinSize = 322
        Me.SplitContainer2.Size = New System.Drawing.Size(1008, 482)
        Me.SplitContainer2.SplitterDistance = 682
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'altalioMap
        '
        Me.altalioMap.CenterMarker = False
        Me.altalioMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.altalioMap.Location = New System.Drawing.Point(0, 0)
        Me.altalioMap.MapAngle = 0.0!
        Me.altalioMap.MapCenter = New System.Drawing.Point(503173398, 128441521)
        Me.altalioMap.MapMode = MpgMap.MapMode.Normal
        Me.altalioMap.MapPath = "latest"
        Me.altalioMap.MapScale = 25000
        Me.altalioMap.Name = "altalioMap"
        Me.altalioMap.Size = New System.Drawing.Size(682, 482)
        Me.altalioMap.StyleName = "標準"
        Me.altalioMap.StylePath = "latest"
        Me.altalioMap.TabIndex = 0
        Me.altalioMap.TabStop = False
        Me.altalioMap.UserMarker = False
        Me.altalioMap.UserMarkerPosition = New System.Drawing.Point(430000000, 72000000)
        '
        'SplitContainer4
        '
        Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.lblLocalInfoClose)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.tabSidebar)
        Me.SplitContainer4.Size = New System.Drawing.Size(322, 482)
        Me.SplitContainer4.SplitterDistance = 25
        Me.SplitContainer4.TabIndex = 1
        Me.SplitContainer4.TabStop = False
        '
        'lblLocalInfoClose
        '
        Me.lblLocalInfoClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLocalInfoClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLocalInfoClose.Location = New System.Drawing.Point(298, 4)
        Me.lblLocalInfoClose.Name = "lblLocalInfoClose"
        Me.lblLocalInfoClose.Size = New System.Drawing.Size(15, 15)
        Me.lblLocalInfoClose.TabIndex = 1
        Me.lblLocalInfoClose.Text = "×"
        Me.lblLocalInfoClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSidebar
        '
        Me.tabSidebar.Controls.Add(Me.TabPage1)
        Me.tabSidebar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSidebar.Location = New System.Drawing.Point(0, 0)
        Me.tabSidebar.Name = "tabSidebar"
        Me.tabSidebar.SelectedIndex = 0
        Me.tabSidebar.Size = New System.Drawing.Size(320, 451)
        Me.tabSidebar.TabIndex = 0
        Me.tabSidebar.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage1.Controls.Add(Me.chkPublicMember)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.btnChangeGoogleMap)
        Me.TabPage1.Controls.Add(Me.btnHitTestGoogleMap)
        Me.TabPage1.Controls.Add(Me.btnMoveGoogleMap)
        Me.TabPage1.Controls.Add(Me.lblGoogleMapLink)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtGoogleMapLon)
        Me.TabPage1.Controls.Add(Me.txtGoogleMapLat)
        Me.TabPage1.Controls.Add(Me.txtGoogleMapText)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(312, 425)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "緯度経度"
        '
        'chkPublicMember
        '
        Me.chkPublicMember.AutoSize = True
        Me.chkPublicMember.Location = New System.Drawing.Point(16, 295)
        Me.chkPublicMember.Name = "chkPublicMember"
        Me.chkPublicMember.Size = New System.Drawing.Size(156, 16)
        Me.chkPublicMember.TabIndex = 27
        Me.chkPublicMember.Text = "GoogleMapを会員公開する"
        Me.chkPublicMember.UseVisualStyleBackColor = True
        Me.chkPublicMember.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnPublicGoogleMap)
        Me.GroupBox1.Controls.Add(Me.btnPrivateGoogleMap)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 63)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "緯度経度"
        '
        'btnPublicGoogleMap
        '
        Me.btnPublicGoogleMap.Image = CType(resources.GetObject("btnPublicGoogleMap.Image"), System.Drawing.Image)
        Me.btnPublicGoogleMap.Location = New System.Drawing.Point(32, 20)
        Me.btnPublicGoogleMap.Name = "btnPublicGoogleMap"
        Me.btnPublicGoogleMap.Size = New System.Drawing.Size(99, 33)
        Me.btnPublicGoogleMap.TabIndex = 18
        Me.btnPublicGoogleMap.Text = "登録"
        Me.btnPublicGoogleMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPublicGoogleMap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPublicGoogleMap.UseVisualStyleBackColor = True
        '
        'btnPrivateGoogleMap
        '
        Me.btnPrivateGoogleMap.Image = CType(resources.GetObject("btnPrivateGoogleMap.Image"), System.Drawing.Image)
        Me.btnPrivateGoogleMap.Location = New System.Drawing.Point(156, 20)
        Me.btnPrivateGoogleMap.Name = "btnPrivateGoogleMap"
        Me.btnPrivateGoogleMap.Size = New System.Drawing.Size(99, 33)
        Me.btnPrivateGoogleMap.TabIndex = 19
        Me.btnPrivateGoogleMap.Text = "削除"
        Me.btnPrivateGoogleMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrivateGoogleMap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrivateGoogleMap.UseVisualStyleBackColor = True
        '
        'btnChangeGoogleMap
        '
        Me.btnChangeGoogleMap.Image = CType(resources.GetObject("btnChangeGoogleMap.Image"), System.Drawing.Image)
        Me.btnChangeGoogleMap.Location = New System.Drawing.Point(229, 207)
        Me.btnChangeGoogleMap.Name = "btnChangeGoogleMap"
        Me.btnChangeGoogleMap.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeGoogleMap.TabIndex = 25
        Me.btnChangeGoogleMap.Text = "変更"
        Me.btnChangeGoogleMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChangeGoogleMap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChangeGoogleMap.UseVisualStyleBackColor = True
        '
        'btnHitTestGoogleMap
        '
        Me.btnHitTestGoogleMap.Image = CType(resources.GetObject("btnHitTestGoogleMap.Image"), System.Drawing.Image)
        Me.btnHitTestGoogleMap.Location = New System.Drawing.Point(101, 207)
        Me.btnHitTestGoogleMap.Name = "btnHitTestGoogleMap"
        Me.btnHitTestGoogleMap.Size = New System.Drawing.Size(117, 23)
        Me.btnHitTestGoogleMap.TabIndex = 24
        Me.btnHitTestGoogleMap.Text = "クリック位置取得"
        Me.btnHitTestGoogleMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnHitTestGoogleMap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHitTestGoogleMap.UseVisualStyleBackColor = True
        '
        'btnMoveGoogleMap
        '
        Me.btnMoveGoogleMap.Image = CType(resources.GetObject("btnMoveGoogleMap.Image"), System.Drawing.Image)
        Me.btnMoveGoogleMap.Location = New System.Drawing.Point(16, 207)
        Me.btnMoveGoogleMap.Name = "btnMoveGoogleMap"
        Me.btnMoveGoogleMap.Size = New System.Drawing.Size(75, 23)
        Me.btnMoveGoogleMap.TabIndex = 23
        Me.btnMoveGoogleMap.Text = "移動"
        Me.btnMoveGoogleMap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMoveGoogleMap.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMoveGoogleMap.UseVisualStyleBackColor = True
        '
        'lblGoogleMapLink
        '
        Me.lblGoogleMapLink.AutoSize = True
        Me.lblGoogleMapLink.Location = New System.Drawing.Point(14, 253)
        Me.lblGoogleMapLink.Name = "lblGoogleMapLink"
        Me.lblGoogleMapLink.Size = New System.Drawing.Size(158, 12)
        Me.lblGoogleMapLink.TabIndex = 26
        Me.lblGoogleMapLink.TabStop = True
        Me.lblGoogleMapLink.Text = "このポイントをGoogleMapで確認"
        Me.lblGoogleMapLink.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(154, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "経度"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "表示文字"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "緯度"
        '
        'txtGoogleMapLon
        '
        Me.txtGoogleMapLon.AvailableType = C_AltalioSim.UtilityTextBox.EnumAvailableType.UValue
        Me.txtGoogleMapLon.BackColor = System.Drawing.Color.White
        Me.txtGoogleMapLon.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGoogleMapLon.LeaveFormat = "#,##0.00"
        Me.txtGoogleMapLon.Location = New System.Drawing.Point(189, 152)
        Me.txtGoogleMapLon.Name = "txtGoogleMapLon"
        Me.txtGoogleMapLon.Size = New System.Drawing.Size(99, 19)
        Me.txtGoogleMapLon.TabIndex = 22
        Me.txtGoogleMapLon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtGoogleMapLat
        '
        Me.txtGoogleMapLat.AvailableType = C_AltalioSim.UtilityTextBox.EnumAvailableType.UValue
        Me.txtGoogleMapLat.BackColor = System.Drawing.Color.White
        Me.txtGoogleMapLat.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGoogleMapLat.LeaveFormat = "#,##0.00"
        Me.txtGoogleMapLat.Location = New System.Drawing.Point(49, 152)
        Me.txtGoogleMapLat.Name = "txtGoogleMapLat"
        Me.txtGoogleMapLat.Size = New System.Drawing.Size(99, 19)
        Me.txtGoogleMapLat.TabIndex = 21
        Me.txtGoogleMapLat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtGoogleMapText
        '
        Me.txtGoogleMapText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGoogleMapText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoogleMapText.Location = New System.Drawing.Point(16, 104)
        Me.txtGoogleMapText.MaxLength = 100
        Me.txtGoogleMapText.Name = "txtGoogleMapText"
        Me.txtGoogleMapText.Size = New System.Drawing.Size(270, 19)
        Me.txtGoogleMapText.TabIndex = 20
        '
        'altalioContextMenu
        '
        Me.altalioContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.contextmenu25, Me.contextmenu50, Me.contextmenu100, Me.contextmenu200, Me.contextmenu400, Me.contextmenu800, Me.contextmenu1600})
        Me.altalioContextMenu.Name = "altalioContextMenu"
        Me.altalioContextMenu.Size = New System.Drawing.Size(117, 158)
        '
        'contextmenu25
        '
        Me.contextmenu25.Name = "contextmenu25"
        Me.contextmenu25.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu25.Text = "25%"
        '
        'contextmenu50
        '
        Me.contextmenu50.Name = "contextmenu50"
        Me.contextmenu50.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu50.Text = "50%"
        '
        'contextmenu100
        '
        Me.contextmenu100.Name = "contextmenu100"
        Me.contextmenu100.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu100.Text = "100%"
        '
        'contextmenu200
        '
        Me.contextmenu200.Name = "contextmenu200"
        Me.contextmenu200.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu200.Text = "200%"
        '
        'contextmenu400
        '
        Me.contextmenu400.Name = "contextmenu400"
        Me.contextmenu400.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu400.Text = "400%"
        '
        'contextmenu800
        '
        Me.contextmenu800.Name = "contextmenu800"
        Me.contextmenu800.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu800.Text = "800%"
        '
        'contextmenu1600
        '
        Me.contextmenu1600.Name = "contextmenu1600"
        Me.contextmenu1600.Size = New System.Drawing.Size(116, 22)
        Me.contextmenu1600.Text = "1600%"
        '
        'frmAltalio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1024, 768)
        Me.Name = "frmAltalio"
        Me.Text = "地図‐スーパーマップルデジタル"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.ToolStripPanel1.ResumeLayout(False)
        Me.ToolStripPanel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.toolstripControl.ResumeLayout(False)
        Me.toolstripControl.PerformLayout()
        Me.toolstripDraw.ResumeLayout(False)
        Me.toolstripDraw.PerformLayout()
        Me.toolstripLL.ResumeLayout(False)
        Me.toolstripLL.PerformLayout()
        Me.toolstripShowText.ResumeLayout(False)
        Me.toolstripShowText.PerformLayout()
        Me.toolstripFindAddress.ResumeLayout(False)
        Me.toolstripFindAddress.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.tabSidebar.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.altalioContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
