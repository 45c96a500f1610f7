''' <summary>
''' TextBox that limits what can be typed (AvailableType). LeaveFormat is kept as the designer sets
''' it, but leaving the box never changes its text, so a point keeps all its digits.
''' </summary>
Public Class UtilityTextBox
    Inherits TextBox

    Public Enum EnumAvailableType
        ''' <summary>Any text.</summary>
        All
        ''' <summary>Digits only.</summary>
        Number
        ''' <summary>An unsigned decimal such as 35.681236.</summary>
        UValue
    End Enum

    Public Property AvailableType As EnumAvailableType
    Public Property LeaveFormat As String

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim isDigit As Boolean = e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c
        If Not Char.IsControl(e.KeyChar) Then
            Select Case AvailableType
                Case EnumAvailableType.Number
                    e.Handled = Not isDigit
                Case EnumAvailableType.UValue
                    e.Handled = Not (isDigit OrElse (e.KeyChar = "."c AndAlso Not Me.Text.Contains(".")))
            End Select
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class
