' Stand-in for the outside map engine, which can't be had here: objects drawn over the map.
Namespace MpgCustom

    Public Class MpgCustomEnum
        Public Enum BallonStyleEnum
            Icon
            DrawText
            DrawPie
            Off
            None
        End Enum

        Public Enum OriginStyleEnum
            IconPoint
            Pixcel
            None
        End Enum

        Public Enum IconZoomLevelEnum
            Magnify
            None
            Level16
        End Enum
    End Class

    Public Class BaseObject
        Public Property ID As String
        Public Property pen As Pen
    End Class

    ''' <summary>
    ''' An icon and a title at one point; the title is centred at the point plus Offset pixels.
    ''' </summary>
    Public Class TextObject
        Inherits BaseObject
        Public Property brush As Brush
        Public Property TextColor As Color
        Public Property Point As PointLL
        Public Property Title As String
        Public Property TitleFont As Font
        Public Property OriginStyle As MpgCustomEnum.OriginStyleEnum
        Public Property IconZoom As MpgCustomEnum.IconZoomLevelEnum
        Public Property Offset As System.Drawing.Point
        Public Property Icon As Image
        Public Property BallonStyle As MpgCustomEnum.BallonStyleEnum
    End Class

    Public Class RectangleObject
        Inherits BaseObject
        Public Property Rect As RectangleLL
    End Class

    Public Class PolyLineObject
        Inherits BaseObject
        Public Property Points As PointLL()
    End Class

End Namespace
