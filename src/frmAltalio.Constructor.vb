' Sets up the map form: once the designer has built the controls, the constructor attaches map
' mouse events, menu item clicks, toolbar button clicks, scale status labels and the map link
' label to a small set of shared handlers. Many controls feed the same handler, so that handler
' can only tell them apart by the sender it receives, and a new control has to get its own
' AddHandler line here to respond at all. Three private properties pass straight through to
' backing fields for the drawing mode, a Boolean flag and the rectangle state. The remaining
' fields hold the lists, counter and text boxes that the form's other code works with.
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports MpgMap
Imports MpgCommon
Imports MpgTransform
Imports MpgCustom
Imports C_AltalioSim.Converter

Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers, including the New lists and text boxes declared below, run before this
    ''' body in Visual Basic. They therefore already exist when the handlers are attached.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        AddHandler Application.ApplicationExit, AddressOf Application_ApplicationExit
        ' These lines must follow InitializeComponent, because altalioMap is only created there.
        ' MapButtonDown is an event of the map control itself, wired alongside the standard mouse
        ' events.
        AddHandler altalioMap.MouseUp, AddressOf Map_MouseUp
        AddHandler altalioMap.MouseDown, AddressOf Map_MouseDown
        AddHandler altalioMap.MouseMove, AddressOf Map_MouseMove
        AddHandler altalioMap.MouseClick, AddressOf Map_MouseClick
        AddHandler altalioMap.MouseWheel, AddressOf Map_MouseWheel
        AddHandler altalioMap.MouseLeave, AddressOf Map_MouseLeave
        AddHandler altalioMap.MapButtonDown, AddressOf Map_MapButtonDown
        AddHandler altalioMap.MouseDoubleClick, AddressOf Map_MouseDoubleClick

        ' Each icon and text alignment option exists both as a tsmi menu item and as a drop item,
        ' and both versions are routed to ToolStripMenuItem_Click. The handler receives the
        ' clicked item as sender, which is all that separates one option from another in the call.
        AddHandler tsmiAddMapImage.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiMoveMap.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiSelectArea.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDistanceMeasure.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmark.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiPinpoint.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiSidebar.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiCenterMark.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiFindAddress.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiMovePoint.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDrawClear.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiClose.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmarkIcon.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiGoogleMapIcon.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropBookmarkIcon.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropGoogleMapIcon.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmarkTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmarkTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmarkTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiBookmarkTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropBookmarkTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropBookmarkTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropBookmarkTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropBookmarkTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiGoogleMapTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiGoogleMapTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiGoogleMapTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiGoogleMapTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropGoogleMapTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropGoogleMapTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropGoogleMapTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropGoogleMapTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDistanceTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDistanceTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDistanceTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler tsmiDistanceTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropDistanceTextAlignRight.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropDistanceTextAlignLeft.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropDistanceTextAlignTop.Click, AddressOf ToolStripMenuItem_Click
        AddHandler dropDistanceTextAlignBottom.Click, AddressOf ToolStripMenuItem_Click

        ' Toolbar buttons use a separate handler from the menu items. A command offered in both
        ' the menu and the toolbar is therefore reached through two different methods.
        AddHandler tsbAddMapImage.Click, AddressOf ToolStripButton_Click
        AddHandler tsbSelectArea.Click, AddressOf ToolStripButton_Click
        AddHandler tsbDistanceMeasure.Click, AddressOf ToolStripButton_Click
        AddHandler tsbMoveMap.Click, AddressOf ToolStripButton_Click
        AddHandler tsbSelectArea.Click, AddressOf ToolStripButton_Click
        AddHandler tsbDistanceMeasure.Click, AddressOf ToolStripButton_Click
        AddHandler tsbBookMark.Click, AddressOf ToolStripButton_Click
        AddHandler tsbPinpoint.Click, AddressOf ToolStripButton_Click
        AddHandler tsbSidebar.Click, AddressOf ToolStripButton_Click
        AddHandler tsbMoveCenter.Click, AddressOf ToolStripButton_Click
        AddHandler tsbFindAddress.Click, AddressOf ToolStripButton_Click
        AddHandler tsbMoveLL.Click, AddressOf ToolStripButton_Click
        AddHandler tsbDrawClear.Click, AddressOf ToolStripButton_Click
        AddHandler tsbChangeArea.Click, AddressOf ToolStripButton_Click
        AddHandler tsbAreaClear.Click, AddressOf ToolStripButton_Click
        AddHandler tsbChangeShowText.Click, AddressOf ToolStripButton_Click
        AddHandler tsbUndo.Click, AddressOf ToolStripButton_Click
        AddHandler tsbRedo.Click, AddressOf ToolStripButton_Click
        AddHandler tsbMeasureClear.Click, AddressOf ToolStripButton_Click

        ' The seven scale labels share one handler, and the clicked label arrives as sender.
        ' Adding a new scale label needs its own line here.
        AddHandler status500000.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status100000.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status25000.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status12000.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status5000.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status2500.Click, AddressOf ScaleStatusLabel_Click
        AddHandler status1000.Click, AddressOf ScaleStatusLabel_Click
        ' The link label has its own handler instead of sharing the scale label handler.
        AddHandler lblGoogleMapLink.Click, AddressOf GoogleMapLink_Click
    End Sub

    ''' <summary>
    ''' This is a plain wrapper with no validation or side effects. Setting the mode does not redraw
    ''' the map or notify anything by itself.
    ''' </summary>
    Private Property MapDrawMode() As DrawMode
        Get
            Return _MapDrawMode
        End Get
        Set(ByVal value As DrawMode)
            _MapDrawMode = value
        End Set
    End Property
    ''' <summary>
    ''' Like MapDrawMode, this only stores and returns the backing field. Any reaction to a change
    ''' has to be triggered by the caller.
    ''' </summary>
    Private Property IsPublicGoogleMap() As Boolean
        Get
            Return _IsPublicGoogleMap
        End Get
        Set(ByVal value As Boolean)
            _IsPublicGoogleMap = value
        End Set
    End Property

    ''' <summary>
    ''' This is a pass-through to _RectState with no checks on the value assigned.
    ''' </summary>
    Private Property RectState() As RectangleState
        Get
            Return _RectState
        End Get
        Set(ByVal value As RectangleState)
            _RectState = value
        End Set
    End Property

    ''' <summary>
    ''' These collections are created with the form, so they start empty rather than Nothing. Code
    ''' reading them needs to handle a count of zero, not a null reference.
    ''' </summary>
    Dim _mstLatLon As New MstLatLon
    Dim _offsetsList As New List(Of Point)
    Dim _rectLatLonList As New List(Of PointLL)
    Dim _polylinePointList As New List(Of PolyLineInfo)

    ''' <summary>
    ''' Because this is an untyped ArrayList, items come back as Object and must be cast when read.
    ''' </summary>
    Dim _customList As New ArrayList
    ''' <summary>
    ''' This counter starts at 1 rather than 0.
    ''' </summary>
    Dim _customID As Integer = 1

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these boxes. If a field is assigned a new instance,
    ''' the bound handlers move to it automatically. The boxes are created with the form rather than
    ''' by the designer.
    ''' </summary>
    Private WithEvents _utxtX As New UtilityTextBox
    Private WithEvents _utxtY As New UtilityTextBox
    Private WithEvents _utxtWidth As New UtilityTextBox
    Private WithEvents _utxtHeight As New UtilityTextBox
    Private WithEvents _utxtLat As New UtilityTextBox
    Private WithEvents _utxtLon As New UtilityTextBox
    Private WithEvents _utxtScale As New UtilityTextBox
End Class
