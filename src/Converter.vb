' Converts colors between forms and formats numbers for display. RgbColor packs and unpacks the
' three color channels. The rounding helpers round to a given count of decimal places, each in a
' different direction. The formatters turn byte counts, meters and milliseconds into short labeled
' text, and ToUnitByte uses ToRoundDown to pick its unit.
Imports System
Imports System.Drawing
Public Class Converter
    Public Structure RgbColor
        Public Red As Short
        Public Green As Short
        Public Blue As Short

        Public Sub New(ByVal r As Short, ByVal g As Short, ByVal b As Short)
            Me.Red = r
            Me.Green = g
            Me.Blue = b
        End Sub

        Public Sub New(ByVal c As Color)
            ' The masks drop the alpha byte of ToArgb. Red sits in bits 16 to 23, so dividing by
            ' &H10000 shifts it down to 0–255.
            Me.Red = ((c.ToArgb And &HFF0000) \ &H10000)
            Me.Green = ((c.ToArgb And &HFF00) \ &H100)
            Me.Blue = c.ToArgb And &HFF
        End Sub

        ''' <summary>
        ''' Reads the same 0xRRGGBB layout as Color.ToArgb, so &amp;H123456 gives Red 18, Green 52
        ''' and Blue 86. This is not the layout that ToOle produces.
        ''' </summary>
        Public Sub New(ByVal o As Integer)
            Me.Red = ((o And &HFF0000) \ &H10000)
            Me.Green = ((o And &HFF00) \ &H100)
            Me.Blue = o And &HFF
        End Sub

        Public Function ToColor() As Color
            Return ColorTranslator.FromOle(ToOle)
        End Function

        ''' <summary>
        ''' RGB puts red in the low byte and blue in bits 16 to 23, which is the OLE order that
        ''' ColorTranslator.FromOle in ToColor reads.
        ''' </summary>
        Public Function ToOle() As Integer
            Return RGB(Me.Red, Me.Green, Me.Blue)
        End Function
    End Structure

    ''' <summary>
    ''' Rounds half away from zero. With one digit, 1.25 gives Floor(12.5 + 0.5) / 10 = 1.3, and
    ''' -1.25 gives Ceiling(-13) / 10 = -1.3.
    ''' </summary>
    Public Shared Function ToRound(ByVal value As Double, ByVal digits As UShort) As Double
        Dim p As Double = Math.Pow(10, digits)
        If value > 0 Then
            Return Math.Floor(value * p + 0.5) / p
        Else
            Return Math.Ceiling(value * p - 0.5) / p
        End If
    End Function

    ''' <summary>
    ''' Truncates toward zero, so 1.29 gives 1.2 and -1.29 gives -1.2.
    ''' </summary>
    Public Shared Function ToRoundDown(ByVal value As Double, ByVal digits As UShort) As Double
        Dim p As Double = Math.Pow(10, digits)
        If (value > 0) Then
            Return Math.Floor(value * p) / p
        Else
            Return Math.Ceiling(value * p) / p
        End If
    End Function

    ''' <summary>
    ''' Rounds away from zero, so 1.21 gives 1.3 and -1.21 gives -1.3.
    ''' </summary>
    Public Shared Function ToRoundUp(ByVal value As Double, ByVal digits As UShort) As Double
        Dim p As Double = Math.Pow(10, digits)
        If (value > 0) Then
            Return Math.Ceiling(value * p) / p
        Else
            Return Math.Floor(value * p) / p
        End If
    End Function

    ''' <summary>
    ''' Picks the largest binary unit the value reaches at least once, so 1536 gives 1.5 KB. Values
    ''' under 1024 fall through to plain bytes. Negatives do too, because their truncated quotient
    ''' is never above zero.
    ''' </summary>
    Public Shared Function ToUnitByte(ByVal value As Decimal) As String
        If (ToRoundDown(CType(value / CDec(1024 ^ 4), Double), 0) > 0) Then Return (value / CDec(1024 ^ 4)).ToString("###,##0.##") + " TB"
        If (ToRoundDown(CType(value / CDec(1024 ^ 3), Double), 0) > 0) Then Return (value / CDec(1024 ^ 3)).ToString("###,##0.##") + " GB"
        If (ToRoundDown(CType(value / CDec(1024 ^ 2), Double), 0) > 0) Then Return (value / CDec(1024 ^ 2)).ToString("###,##0.##") + " MB"
        If (ToRoundDown(CType(value / CDec(1024 ^ 1), Double), 0) > 0) Then Return (value / CDec(1024 ^ 1)).ToString("###,##0.##") + " KB"
        Return CType(value, Int32).ToString("###,##0") + " ﾊﾞｲﾄ"
    End Function

    Public Shared Function ToUnitDistance(ByVal value As Decimal) As String
        ' The input is in meters. From 1000 up the value is shown in kilometers with one decimal,
        ' so 1500 gives 1.5km.
        If (ToRoundDown(CType(value / 1000, Double), 0) > 0) Then Return (value / 1000).ToString("#,###.#") + "km"
        Return value.ToString("#,##0.#") + "m"

    End Function

    Public Shared Function ToUnitTime(ByVal millisecond As Long) As String
        Dim fractionSec As Double = millisecond / 1000.0R

        ' CLng rounds half to even, so 90.5 seconds shows as 90. Exactly 60 seconds still shows as
        ' seconds.
        If fractionSec <= 60.0R Then
            Return String.Format("{0} 秒", CLng(fractionSec).ToString("#0"))
        End If

        Dim fractionMin As Long = CLng(fractionSec) \ 60
        Dim integerSec As Long = CLng(fractionSec) Mod 60

        ' Up to 60 minutes the value stays in minutes, so 3,600,000 ms shows as 60 分. Seconds are
        ' shown only when they are nonzero.
        If fractionMin <= 60 Then
            If integerSec > 0 Then
                Return String.Format("{0} 分 {1} 秒", fractionMin.ToString("#0"), integerSec.ToString("#0"))
            Else
                Return String.Format("{0} 分", fractionMin.ToString("#0"))
            End If
        End If

        ' Past an hour the seconds are dropped. For example, 7,384,000 ms is 7384 s, which is 123
        ' minutes, and shows as 2 時間 3 分.
        Dim fractionHour As Long = fractionMin \ 60
        fractionMin = fractionMin Mod 60

        If fractionMin > 0 Then
            Return String.Format("{0} 時間 {1} 分", fractionHour.ToString("#0"), fractionMin.ToString("#0"))
        End If

        Return String.Format("{0} 時間", fractionHour.ToString("#0"))

    End Function
End Class
