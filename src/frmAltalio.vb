' Declares the designer-managed portion of a Windows Forms window class. It releases the
' designer's component container when the form is disposed. It also declares the toolbar,
' drop-down, context-menu, status-bar, split-container, label, check-box and text-box controls as
' WithEvents fields, along with private state fields used by the class. None of the fields has an
' initializer, so each reads Nothing, False or zero until something assigns it.
Imports MpgCommon
Imports MpgMap
Imports MpgTransform
Imports MpgCustom
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAltalio
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form disposal still runs if disposing the component
        ' container throws, so the window handle and child controls are released either way.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing is
            ' True); during finalization they may already be gone. The container field stays
            ' Nothing when nothing was ever assigned to it, so the null check avoids a
            ' NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag on lets Form release its own handle and controls in
            ' the matching mode.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class bind to these controls' events with Handles clauses;
    ''' assigning a new object to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiDrawClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiCenterMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscPaletteStyle As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dropShowIcon As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents dropBookmarkIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropTextAlign As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents dropBookmarkTextAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropBookmarkTextAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropBookmarkTextAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropBookmarkTextAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropBookmarkTextAlignBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapTextAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapTextAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapTextAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapTextAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropGoogleMapTextAlignBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropDistanceTextAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropDistanceTextAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropDistanceTextAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropDistanceTextAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dropDistanceTextAlignBottom As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its menu items are declared as separate fields below, so each one can have its own Click
    ''' handler through WithEvents.
    ''' </summary>
    Friend WithEvents altalioContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents contextmenu25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu800 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextmenu1600 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkPublicMember As System.Windows.Forms.CheckBox
    Friend WithEvents status500000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status100000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status25000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status12000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status5000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents status2500 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblLocalInfoClose As System.Windows.Forms.Label
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblFindAddressLevel As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tstShowString As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tstFindAddress As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslScale As System.Windows.Forms.ToolStripLabel
    Friend WithEvents status1000 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage

    Private _MapDrawMode As DrawMode      ' マウスが動いたときの処理区分
    Private _IsPublicGoogleMap As Boolean ' 公開中のGoogleMapのフラグ
    Private _RectState As RectangleState  ' マウスが動いたときの処理区分(選択範囲)
    ''' <summary>
    ''' It is typed as Long rather than an enumeration, so any 64-bit integer can be stored; nothing
    ''' here limits the range of values.
    ''' </summary>
    Private _transformZone As Long        ' 変換モード区分
    Private _addressLatLon As PointLL      '住所検索時の戻り値の緯度経度
    ''' <summary>
    ''' As a Boolean field with no initializer it starts False, so code that checks it sees False
    ''' until the class sets it.
    ''' </summary>
    Private _isFormInit As Boolean         'フォーム初期化フラグ(スクロール処理抑止用)

    ''' <summary>
    ''' A String field with no initializer, so it is Nothing rather than an empty string until
    ''' assigned. VB's = operator treats Nothing as equal to "", but calling a member such as Length
    ''' on it would throw.
    ''' </summary>
    Private _freeword As String              'その他の引数

	#Region "インスタンス"

	#End Region

End Class
