''' <summary>
''' Renders a WindSock_A to a bitmap and counts pixels by ARGB colour and position. This checks
''' which side its arc falls on and that labels add drawn pixels.
''' </summary>
Public Class WindSockTests

    <Fact>
    Sub DialShowsTheArcOnTheSideThatAngleNames()
        ' With ArcWidth 3 the dial is (3, 3, 45, 45), centred at 25.5. At Angle 90 the arc spans
        ' -30 to 30 degrees from east, and its inner edge lies near x 43.7.
        Using dial As New WindSock_A With {.Size = New Size(52, 52), .ArcColor = Color.LawnGreen, .ArcWidth = 3}
            dial.Angle = 90
            Dim east = Render(dial)
            Assert.True(Count(east, Function(c, x, y) c = Color.LawnGreen.ToArgb() AndAlso x > 26) > 0)
            Assert.Equal(0, Count(east, Function(c, x, y) c = Color.LawnGreen.ToArgb() AndAlso x < 26))

            ' At Angle 180 the arc runs from 60 to 120 degrees clockwise from east, below the
            ' centre.
            dial.Angle = 180
            Dim south = Render(dial)
            Assert.True(Count(south, Function(c, x, y) c = Color.LawnGreen.ToArgb() AndAlso y > 26) > 0)
            Assert.Equal(0, Count(south, Function(c, x, y) c = Color.LawnGreen.ToArgb() AndAlso y < 26))

            ' Corner (0, 0) lies outside the ellipse, so it gives the background colour.
            Dim background As Integer = Render(dial).GetPixel(0, 0).ToArgb()
            Dim drawnWithout = Count(south, Function(c, x, y) c <> background)
            ' The labels add text pixels, so the count must exceed the unlabelled south render.
            dial.DrawLabelPoints = True
            Assert.True(Count(Render(dial), Function(c, x, y) c <> background) > drawnWithout)
        End Using
    End Sub

    Function Render(dial As WindSock_A) As Bitmap
        Dim bmp As New Bitmap(dial.Width, dial.Height)
        dial.DrawToBitmap(bmp, New Rectangle(0, 0, dial.Width, dial.Height))
        Return bmp
    End Function

    Function Count(bmp As Bitmap, wanted As Func(Of Integer, Integer, Integer, Boolean)) As Integer
        Dim found As Integer = 0
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                If wanted(bmp.GetPixel(x, y).ToArgb(), x, y) Then found += 1
            Next
        Next
        Return found
    End Function
End Class
