' Stand-in for the outside map engine, which can't be had here: the map control. It draws no map
' data, only a background and a latitude/longitude graticule in the chosen palette, with the
' caller's objects on top, on a north-up plane around MapCenter at 96 dots per inch.
Namespace MpgMap

    Public Enum MapMode
        Normal = 0
        CustomMode = 1
        TransformMode = 2
    End Enum

    Namespace Args
        Public Class MapButtonDownArgs
            Inherits EventArgs
            Public Property Button As MouseButtons
            Public Property Position As PointLL
        End Class
    End Namespace

    Public Class MpgMap
        Inherits Control

        ' Palettes: index 5 is the standard one.
        Private Shared ReadOnly StyleNames As String() = {"昼", "夜", "モノクロ", "セピア", "海", "標準"}
        Private Shared ReadOnly BackColors As Color() = {Color.FromArgb(255, 255, 240), Color.FromArgb(30, 34, 48),
            Color.White, Color.FromArgb(240, 225, 195), Color.FromArgb(210, 230, 250), Color.FromArgb(242, 239, 233)}
        Private Shared ReadOnly GridColors As Color() = {Color.FromArgb(220, 200, 150), Color.FromArgb(80, 90, 120),
            Color.Silver, Color.FromArgb(170, 140, 100), Color.FromArgb(120, 160, 210), Color.FromArgb(200, 195, 185)}
        ' Graticule steps in milliseconds of arc, from 1 second to 1 degree.
        Private Shared ReadOnly GridSteps As Integer() = {1000, 2000, 5000, 10000, 15000, 30000, 60000, 120000,
            300000, 600000, 900000, 1800000, 3600000}

        Private _center As New PointLL(503173398, 128441521)
        Private _scale As Integer = 25000
        Private _style As Integer = 5
        Private _centerMarker As Boolean
        Private _list As ArrayList
        Private _dragFrom As Point

        Public Event MapButtonDown(ByVal sender As Object, ByVal e As Args.MapButtonDownArgs)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property MapAngle As Single
        Public Property MapMode As MapMode
        Public Property MapPath As String
        Public Property StylePath As String
        Public Property UserMarker As Boolean
        Public Property UserMarkerPosition As PointLL
        Public Property MapRotateButton As MouseButtons
        Public Property MapRotateModifier As Keys

        Public Property MapCenter As PointLL
            Get
                Return _center
            End Get
            Set(ByVal value As PointLL)
                _center = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The scale denominator: 25000 means 1/25000.
        ''' </summary>
        Public Property MapScale As Integer
            Get
                Return _scale
            End Get
            Set(ByVal value As Integer)
                _scale = value
                Invalidate()
            End Set
        End Property

        Public Property CenterMarker As Boolean
            Get
                Return _centerMarker
            End Get
            Set(ByVal value As Boolean)
                _centerMarker = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' One of EnumStyleName; an unknown name falls back to the standard palette.
        ''' </summary>
        Public Property StyleName As String
            Get
                Return StyleNames(_style)
            End Get
            Set(ByVal value As String)
                _style = Array.IndexOf(StyleNames, value)
                If _style < 0 Then _style = 5
                Invalidate()
            End Set
        End Property

        Public Function EnumStyleName() As String()
            Return CType(StyleNames.Clone(), String())
        End Function

        Public Function GetMapCenter() As PointLL
            Return New PointLL(_center.X, _center.Y)
        End Function

        ''' <summary>
        ''' Keeps the list of BaseObject for painting. The base map here is cheap, so the map is
        ''' repainted whatever redraw says.
        ''' </summary>
        Public Sub SetCustomData(ByVal list As ArrayList, Optional ByVal redraw As Boolean = True)
            _list = list
            Invalidate()
        End Sub

        Public Sub RePaint()
            Invalidate()
        End Sub

        Public Sub ResetMap()
            Invalidate()
        End Sub

        Public Function Convert(ByVal pts As Point()) As PointLL()
            Return Array.ConvertAll(pts, Function(p) ToLL(p.X, p.Y, ClientSize))
        End Function

        Public Function Convert(ByVal ptll As PointLL()) As Point()
            Return Array.ConvertAll(ptll, Function(p) Point.Round(ToPixel(p.X, p.Y, ClientSize)))
        End Function

        ''' <summary>
        ''' Distance in metres by Hubeny's formula on the Bessel ellipsoid.
        ''' </summary>
        Public Function CalcDistance(ByVal a As PointLL, ByVal b As PointLL) As Double
            Dim m As Double, n As Double
            Radii((a.Y + b.Y) / 2 / MsPerRad, m, n)
            Dim dy As Double = (a.Y - b.Y) / MsPerRad * m
            Dim dx As Double = (a.X - b.X) / MsPerRad * n * Math.Cos((a.Y + b.Y) / 2 / MsPerRad)
            Return Math.Sqrt(dx * dx + dy * dy)
        End Function

        ''' <summary>
        ''' Draws the current view, centred on MapCenter at MapScale, into rect of g; scale
        ''' enlarges the drawing, so rect then covers a smaller area.
        ''' </summary>
        Public Sub MapPrint(ByVal g As Graphics, ByVal rect As Rectangle, ByVal scale As PointF)
            Dim state = g.Save()
            g.SetClip(rect)
            g.TranslateTransform(rect.X, rect.Y)
            g.ScaleTransform(scale.X, scale.Y)
            Draw(g, New Size(CInt(rect.Width / scale.X), CInt(rect.Height / scale.Y)))
            g.Restore(state)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Draw(e.Graphics, ClientSize)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()     ' so that the wheel reaches this control
            If e.Button = MouseButtons.Left Then
                _dragFrom = e.Location
                RaiseEvent MapButtonDown(Me, New Args.MapButtonDownArgs With {.Button = e.Button, .Position = ToLL(e.X, e.Y, ClientSize)})
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            ' Pan: the point grabbed stays under the cursor.
            If MapMode = MapMode.TransformMode AndAlso e.Button = MouseButtons.Left AndAlso e.Location <> _dragFrom Then
                MapCenter = ToLL(ClientSize.Width / 2 - e.X + _dragFrom.X, ClientSize.Height / 2 - e.Y + _dragFrom.Y, ClientSize)
                _dragFrom = e.Location
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MapScale = If(e.Delta > 0, Math.Max(1000, _scale \ 2), Math.Min(500000, _scale * 2))
            MyBase.OnMouseWheel(e)
        End Sub

        ' Milliseconds of arc per pixel east (kx) and north (ky) at the centre latitude.
        Private Sub MsPerPixel(ByRef kx As Double, ByRef ky As Double)
            Dim m As Double, n As Double, lat As Double = _center.Y / MsPerRad
            Dim metres As Double = _scale * 0.0254 / 96
            Radii(lat, m, n)
            kx = metres / (n * Math.Cos(lat)) * MsPerRad
            ky = metres / m * MsPerRad
        End Sub

        Private Function ToLL(ByVal x As Double, ByVal y As Double, ByVal size As Size) As PointLL
            Dim kx As Double, ky As Double
            MsPerPixel(kx, ky)
            Return New PointLL(CInt(_center.X + (x - size.Width / 2) * kx), CInt(_center.Y - (y - size.Height / 2) * ky))
        End Function

        Private Function ToPixel(ByVal x As Double, ByVal y As Double, ByVal size As Size) As PointF
            Dim kx As Double, ky As Double
            MsPerPixel(kx, ky)
            Return New PointF(CSng(size.Width / 2 + (x - _center.X) / kx), CSng(size.Height / 2 - (y - _center.Y) / ky))
        End Function

        ' The step nearest to 100 pixels, for k milliseconds of arc per pixel.
        Private Shared Function GridStep(ByVal k As Double) As Integer
            Dim best As Integer = GridSteps(0)
            For Each s As Integer In GridSteps
                If Math.Abs(Math.Log(s / (100 * k))) < Math.Abs(Math.Log(best / (100 * k))) Then best = s
            Next
            Return best
        End Function

        ''' <summary>
        ''' Paints the view into a target of the given size: background, graticule, the custom
        ''' objects in list order, then the centre marker.
        ''' </summary>
        Private Sub Draw(ByVal g As Graphics, ByVal size As Size)
            g.Clear(BackColors(_style))
            Dim kx As Double, ky As Double
            MsPerPixel(kx, ky)
            Dim topLeft As PointLL = ToLL(0, 0, size), bottomRight As PointLL = ToLL(size.Width, size.Height, size)
            Using gridPen As New Pen(GridColors(_style))
                Dim stepX As Integer = GridStep(kx), stepY As Integer = GridStep(ky)
                For x As Integer = CInt(Math.Ceiling(topLeft.X / stepX)) * stepX To bottomRight.X Step stepX
                    Dim px As Single = ToPixel(x, 0, size).X
                    g.DrawLine(gridPen, px, 0, px, size.Height)
                Next
                For y As Integer = CInt(Math.Ceiling(bottomRight.Y / stepY)) * stepY To topLeft.Y Step stepY
                    Dim py As Single = ToPixel(0, y, size).Y
                    g.DrawLine(gridPen, 0, py, size.Width, py)
                Next
            End Using

            If _list IsNot Nothing Then
                For Each o As Object In _list
                    If TypeOf o Is MpgCustom.RectangleObject Then
                        Dim r As RectangleLL = CType(o, MpgCustom.RectangleObject).Rect
                        Dim p1 As PointF = ToPixel(r.X, r.Y, size), p2 As PointF = ToPixel(r.X + r.Width, r.Y + r.Height, size)
                        g.DrawRectangle(If(CType(o, MpgCustom.BaseObject).pen, Pens.Black), Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y),
                                        Math.Abs(p2.X - p1.X), Math.Abs(p2.Y - p1.Y))
                    ElseIf TypeOf o Is MpgCustom.PolyLineObject Then
                        Dim line As MpgCustom.PolyLineObject = CType(o, MpgCustom.PolyLineObject)
                        If line.Points IsNot Nothing AndAlso line.Points.Length > 1 Then
                            g.DrawLines(If(line.pen, Pens.Black), Array.ConvertAll(line.Points, Function(p) ToPixel(p.X, p.Y, size)))
                        End If
                    ElseIf TypeOf o Is MpgCustom.TextObject Then
                        DrawText(g, CType(o, MpgCustom.TextObject), size)
                    End If
                Next
            End If

            If _centerMarker Then
                Dim cx As Integer = size.Width \ 2, cy As Integer = size.Height \ 2
                g.DrawLine(Pens.Red, cx - 8, cy, cx + 8, cy)
                g.DrawLine(Pens.Red, cx, cy - 8, cx, cy + 8)
            End If
        End Sub

        Private Sub DrawText(ByVal g As Graphics, ByVal t As MpgCustom.TextObject, ByVal size As Size)
            Dim p As PointF = ToPixel(t.Point.X, t.Point.Y, size)
            If t.Icon IsNot Nothing Then
                Dim s As SizeF = If(t.IconZoom = MpgCustom.MpgCustomEnum.IconZoomLevelEnum.Level16, New SizeF(16, 16), CType(t.Icon.Size, SizeF))
                Dim corner As PointF = If(t.OriginStyle = MpgCustom.MpgCustomEnum.OriginStyleEnum.IconPoint, p, New PointF(p.X - s.Width / 2, p.Y - s.Height / 2))
                g.DrawImage(t.Icon, New RectangleF(corner, s))
            End If
            If String.IsNullOrEmpty(t.Title) OrElse t.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.Off Then Return

            Dim font As Font = If(t.TitleFont, Me.Font)
            Dim ts As SizeF = g.MeasureString(t.Title, font)
            Dim box As New RectangleF(p.X + t.Offset.X - ts.Width / 2, p.Y + t.Offset.Y - ts.Height / 2, ts.Width, ts.Height)
            Dim pen As Pen = If(t.pen, Pens.Black), brush As Brush = If(t.brush, Brushes.White)
            If t.BallonStyle <> MpgCustom.MpgCustomEnum.BallonStyleEnum.None Then
                g.FillRectangle(brush, box)
                g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height)
            End If
            If t.BallonStyle = MpgCustom.MpgCustomEnum.BallonStyleEnum.DrawPie Then
                g.FillEllipse(brush, p.X - 4, p.Y - 4, 8, 8)
                g.DrawEllipse(pen, p.X - 4, p.Y - 4, 8, 8)
            End If
            Using textBrush As New SolidBrush(If(t.TextColor.IsEmpty, Color.Black, t.TextColor))
                g.DrawString(t.Title, font, textBrush, box.Location)
            End Using
        End Sub

    End Class

End Namespace
