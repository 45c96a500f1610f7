' Two geometry helpers. One scales an image to fit a target size while keeping its aspect ratio,
' and the other turns two points into a rectangle.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class DrawObject

    Public Shared Function DrawImage(ByVal img As Image, ByVal w As Integer, ByVal h As Integer) As Image
        Dim bmp As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(bmp), transparent As New SolidBrush(Color.Transparent)
            g.FillRectangle(transparent, 0, 0, w, h)
            ' The smaller ratio makes the whole image fit, and the image is centered. A 400×200
            ' image in a 100×100 target is drawn at 100×50 at (0, 25).
            Dim wrate As Double = CDbl(w) / CDbl(img.Width)
            Dim hrate As Double = CDbl(h) / CDbl(img.Height)
            Dim rate As Double = Math.Min(wrate, hrate)
            Dim drawWidth As Integer = CInt(img.Width * rate)
            Dim drawHeight As Integer = CInt(img.Height * rate)
            g.DrawImage(img, (w - drawWidth) \ 2, (h - drawHeight) \ 2, drawWidth, drawHeight)
        End Using
        ' The caller owns the returned bitmap. img is not disposed here.
        Return bmp
    End Function

    Public Shared Function DrawRectangle(ByVal startpt As Point, ByVal endpt As Point) As Rectangle
        Dim h, w As Integer
        If startpt.X > endpt.X Then
            w = startpt.X - endpt.X
        Else
            w = endpt.X - startpt.X
        End If

        If startpt.Y > endpt.Y Then
            h = startpt.Y - endpt.Y
        Else
            h = endpt.Y - startpt.Y
        End If
        ' The location stays at startpt whatever the drag direction, and only width and height are
        ' absolute. So (30,40) to (10,10) gives X 30, Y 40, W 20, H 30.
        Dim p As New Point(startpt.X, startpt.Y)
        Dim s As New Size(w, h)
        Dim r As New Rectangle(p, s)
        Return r
    End Function

End Class
