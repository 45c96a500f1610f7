' Shows a list of address results and moves the main map's center to the one that is clicked. Load
' fills the list box in the same order as AddressList.Address. The click handler relies on that
' order to map a list index back to a result. The center-mark check box copies its state into the
' main form's menu item and map.
Imports Mamt
''' <summary>
''' Lists candidate addresses, and clicking one recenters the main map. AddressList and
''' FormAltalioInstance must be set before the form loads.
''' </summary>
Public Class frmAddressList
    Private _AddressList As ResultsAnaly
    Public Property AddressList() As ResultsAnaly
        Get
            Return _AddressList
        End Get
        Set(ByVal value As ResultsAnaly)
            _AddressList = value
        End Set
    End Property

    Private _FormAltalioInstance As frmAltalio
    Public Property FormAltalioInstance() As frmAltalio
        Get
            Return _FormAltalioInstance
        End Get
        Set(ByVal frm As frmAltalio)
            _FormAltalioInstance = frm
        End Set
    End Property

    Private _IsCenterMark As Boolean
    Public Property IsCenterMark() As Boolean
        Get
            Return _IsCenterMark
        End Get
        Set(ByVal value As Boolean)
            _IsCenterMark = value
        End Set
    End Property

    Private Sub frmAddressList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Setting Checked to a different value raises CheckedChanged, which writes to
        ' FormAltalioInstance while the form is still loading.
        chkCenterMark.Checked = IsCenterMark

        For Each r As ResultAnaly In AddressList.Address
            ' The parts are joined without spaces, and a nonempty Koban is added after a hyphen.
            ' For example, Oyaban 12 and Koban 3 end the text in 12-3.
            listAddress.Items.Add(r.Ken & r.Shi & r.Oaza & r.Koaza & r.Oyaban & If(r.Koban = "", "", "-" & r.Koban))
        Next
    End Sub

    Private Sub listAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles listAddress.Click
        Dim listBox As ListBox = DirectCast(sender, ListBox)
        If (listBox.Items.Count = 0) Then Exit Sub
        Dim index As Integer = listBox.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected, for example after a click on the empty
        ' space below the items.
        If (index < 0) Then Exit Sub
        '地物・グリッドデータ:住所コード
        Dim addr As ResultAnaly = DirectCast(AddressList.Address.Item(index), Mamt.ResultAnaly)

        ' CInt rounds X and Y to the nearest integer, half to even, before they become the new
        ' center.
        Dim center As New MpgCommon.PointLL(CInt(addr.X), CInt(addr.Y))
        FormAltalioInstance.altalioMap.MapCenter = center
        FormAltalioInstance.altalioMap.RePaint()

    End Sub

    Private Sub chkCenterMark_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCenterMark.CheckedChanged
        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        ' Both the main form's menu item and the map flag are set, so the menu check matches the
        ' marker shown on the map.
        If (chk.Checked = True) Then
            FormAltalioInstance.tsmiCenterMark.Checked = True
            FormAltalioInstance.altalioMap.CenterMarker = True
        Else
            FormAltalioInstance.tsmiCenterMark.Checked = False
            FormAltalioInstance.altalioMap.CenterMarker = False
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
