' Stand-in for the outside map engine, which can't be had here: Tokyo datum <-> JGD2000.
Namespace MpgTransform

    ''' <summary>
    ''' Three-parameter shift through geocentric coordinates (height 0) between the Bessel 1841
    ''' ellipsoid of the Tokyo datum and the GRS80 ellipsoid of JGD2000.
    ''' </summary>
    Public Class Tky2Jgd
        Private Shared ReadOnly Shift As Double() = {-146.414, 507.337, 680.507}

        ' The path names the engine's parameter data; this stand-in needs none.
        Public Shared Function GetInstance(ByVal path As String) As Tky2Jgd
            Return New Tky2Jgd
        End Function

        Public Function ToJgd(ByVal p As PointLL) As PointLL
            Return Convert(p, BesselA, BesselE2, Grs80A, Grs80E2, 1)
        End Function

        Public Function ToTky(ByVal p As PointLL) As PointLL
            Return Convert(p, Grs80A, Grs80E2, BesselA, BesselE2, -1)
        End Function

        Private Shared Function Convert(ByVal p As PointLL, ByVal a1 As Double, ByVal e21 As Double,
                                        ByVal a2 As Double, ByVal e22 As Double, ByVal sign As Integer) As PointLL
            Dim lat As Double = p.Y / MsPerRad, lon As Double = p.X / MsPerRad
            Dim n As Double = a1 / Math.Sqrt(1 - e21 * Math.Sin(lat) ^ 2)
            Dim x As Double = n * Math.Cos(lat) * Math.Cos(lon) + sign * Shift(0)
            Dim y As Double = n * Math.Cos(lat) * Math.Sin(lon) + sign * Shift(1)
            Dim z As Double = n * (1 - e21) * Math.Sin(lat) + sign * Shift(2)

            ' Back to latitude on the other ellipsoid by fixed-point iteration (height dropped).
            Dim r As Double = Math.Sqrt(x * x + y * y)
            lat = Math.Atan2(z, r * (1 - e22))
            For i As Integer = 1 To 6
                n = a2 / Math.Sqrt(1 - e22 * Math.Sin(lat) ^ 2)
                lat = Math.Atan2(z + e22 * n * Math.Sin(lat), r)
            Next
            Return New PointLL(CInt(Math.Atan2(y, x) * MsPerRad), CInt(lat * MsPerRad))
        End Function
    End Class

End Namespace
