' Stand-in for the outside map engine, which can't be had here: common point and rectangle types.
Namespace MpgCommon

    ''' <summary>
    ''' A position in milliseconds of arc, Tokyo datum: X is longitude, Y is latitude.
    ''' </summary>
    Public Class PointLL
        Public Property X As Integer
        Public Property Y As Integer

        Public Sub New()
        End Sub

        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.X = x
            Me.Y = y
        End Sub

        ' The form designer writes the map's positions as System.Drawing.Point values.
        Public Shared Widening Operator CType(ByVal p As System.Drawing.Point) As PointLL
            Return New PointLL(p.X, p.Y)
        End Operator
    End Class

    Public Class RectangleLL
        Public Property X As Integer
        Public Property Y As Integer
        Public Property Width As Integer
        Public Property Height As Integer
    End Class

    ''' <summary>
    ''' Ellipsoid figures shared by the map and the datum shift.
    ''' </summary>
    Friend Module Geo
        Public Const MsPerRad As Double = 648000000.0 / Math.PI
        Public Const BesselA As Double = 6377397.155
        Public Const BesselE2 As Double = (2 - 1 / 299.152813) / 299.152813
        Public Const Grs80A As Double = 6378137.0
        Public Const Grs80E2 As Double = (2 - 1 / 298.257222101) / 298.257222101

        ''' <summary>
        ''' Bessel radii of curvature at latitude lat (radians): meridian m and prime vertical n.
        ''' </summary>
        Public Sub Radii(ByVal lat As Double, ByRef m As Double, ByRef n As Double)
            Dim w As Double = Math.Sqrt(1 - BesselE2 * Math.Sin(lat) ^ 2)
            n = BesselA / w
            m = BesselA * (1 - BesselE2) / (w * w * w)
        End Sub
    End Module

End Namespace
