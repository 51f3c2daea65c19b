''' <summary>
''' A wind-direction dial: its rim, and an arc in ArcColor, ArcWidth wide, centred on Angle, the
''' compass direction that the wind comes from (0 = north, growing clockwise). With DrawLabelPoints
''' it also writes N, E, S and W at the rim.
''' </summary>
Public Class WindSock_A
    Inherits Control

    Dim _Angle As Single
    Dim _ArcColor As Color = Color.LawnGreen
    Dim _ArcWidth As Single = 3
    Dim _DrawLabelPoints As Boolean

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Public Property Angle As Single
        Get
            Return _Angle
        End Get
        Set(value As Single)
            _Angle = value
            Invalidate()
        End Set
    End Property

    Public Property ArcColor As Color
        Get
            Return _ArcColor
        End Get
        Set(value As Color)
            _ArcColor = value
            Invalidate()
        End Set
    End Property

    Public Property ArcWidth As Single
        Get
            Return _ArcWidth
        End Get
        Set(value As Single)
            _ArcWidth = value
            Invalidate()
        End Set
    End Property

    Public Property DrawLabelPoints As Boolean
        Get
            Return _DrawLabelPoints
        End Get
        Set(value As Boolean)
            _DrawLabelPoints = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias

        Dim dial As New RectangleF(_ArcWidth, _ArcWidth, Width - 2 * _ArcWidth - 1, Height - 2 * _ArcWidth - 1)
        Using rimPen As New Pen(ForeColor)
            g.DrawEllipse(rimPen, dial)
        End Using

        ' GDI+ measures arcs clockwise from east, the compass clockwise from north.
        Using arcPen As New Pen(_ArcColor, _ArcWidth)
            g.DrawArc(arcPen, dial, _Angle - 90 - 30, 60)
        End Using

        If _DrawLabelPoints Then
            Dim centre As New PointF(dial.X + dial.Width / 2, dial.Y + dial.Height / 2)
            Dim radius As Single = dial.Width / 2 - Font.Height / 2
            Dim middle As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Using textBrush As New SolidBrush(ForeColor)
                For point As Integer = 0 To 3
                    Dim radians As Double = point * Math.PI / 2
                    g.DrawString("NESW".Substring(point, 1), Font, textBrush, CSng(centre.X + radius * Math.Sin(radians)), CSng(centre.Y - radius * Math.Cos(radians)), middle)
                Next
            End Using
        End If
    End Sub
End Class
