Imports System.Drawing.Drawing2D
Imports AnalogClock

''' <summary>
''' The 200 x 200 clock's center is (100, 100) and its radius 100; angles decrease clockwise
''' from 90 at twelve o'clock.
''' </summary>
Public Class ElementTests
    Inherits ClockFixture

    <Theory>
    <InlineData(HandStyle.Regular, True)>
    <InlineData(HandStyle.Pointed, False)>
    Public Sub HandStylesPaintWhereTheHandPoints(ByVal style As HandStyle, ByVal wideAtTip As Boolean)
        Clock.HourHand.Style = style
        ' At 3:00 the hour hand lies along y = 100, pointing toward x = 200.
        Clock.UpdateTime(New Date(2026, 1, 1, 3, 0, 0))
        Dim bitmap As Bitmap = Render()
        Assert.True(IsDark(bitmap, 150, 100))
        Assert.True(IsDark(bitmap, 85, 101))
        Assert.False(IsDark(bitmap, 40, 100))
        ' Two pixels off the axis at x = 160, a Regular hand is still wide while a Pointed one has
        ' already narrowed.
        Assert.Equal(wideAtTip, IsDark(bitmap, 160, 102))
    End Sub

    ''' <summary>
    ''' The big marker at three o'clock, 20 pixels long, reaches from x = 180 to the rim.
    ''' </summary>
    <Theory>
    <InlineData(MarkerStyle.Regular, PaintObject.Clock, True, False, False)>
    <InlineData(MarkerStyle.Ring, PaintObject.Clock, False, False, True)>
    <InlineData(MarkerStyle.Triangle, PaintObject.Clock, True, True, False)>
    <InlineData(MarkerStyle.Ring, PaintObject.Brush, True, True, True)>
    <InlineData(MarkerStyle.Regular, PaintObject.Pen, False, False, False)>
    Public Sub MarkerStylesPaintTheirShapes(ByVal style As MarkerStyle, ByVal paintObject As PaintObject, ByVal middle As Boolean, ByVal offAxis As Boolean, ByVal top As Boolean)
        ' Hiding the three o'clock symbol keeps its text off the probes.
        Clock.Symbols(3).Visible = False
        Dim marker As Marker = Clock.BigMarkers(3)
        marker.RelativeLength = 0.2
        marker.Width = 4
        marker.Style = style
        marker.PaintAttributes = New PaintAttributes(paintObject, 1)
        Dim bitmap As Bitmap = Render()
        ' (195, 94) lies 7.8 pixels from the marker's middle and (190, 90) lies 10 pixels from it:
        ' a Ring outline passes only through the top, a brush fills it, a Triangle widens to the
        ' off-axis probe, and a pen-only Regular leaves even the middle clear.
        Assert.Equal(middle, IsDark(bitmap, 190, 100))
        Assert.Equal(offAxis, IsDark(bitmap, 195, 94))
        Assert.Equal(top, IsDark(bitmap, 190, 90))
    End Sub

    ''' <summary>
    ''' A center point of radius 40, probed to the right of the hands.
    ''' </summary>
    <Theory>
    <InlineData(CenterStyle.Regular, True, True)>
    <InlineData(CenterStyle.Star8, False, False)>
    <InlineData(CenterStyle.Octagon, True, False)>
    Public Sub CenterStylesPaintTheirShapes(ByVal style As CenterStyle, ByVal between As Boolean, ByVal outer As Boolean)
        ' 0.4 of the 100-pixel radius gives the 40-pixel center point.
        Clock.CenterPoint.RelativeRadius = 0.4
        Clock.CenterPoint.Style = style
        Dim bitmap As Bitmap = Render()
        Assert.True(IsDark(bitmap, 130, 100))
        ' (127, 88) lies 29.5 pixels from the center and (135, 85) lies 38.1, both within 40: the
        ' octagon's cut corners miss only the outer probe, and the star's gaps miss both.
        Assert.Equal(between, IsDark(bitmap, 127, 88))
        Assert.Equal(outer, IsDark(bitmap, 135, 85))
    End Sub

    <Fact>
    Public Sub CustomStylePaintsTheRequestedPath()
        Dim requests As New List(Of Object)
        Dim shape As New GraphicsPath
        shape.AddRectangle(New RectangleF(-30, -5, 20, 10))
        AddHandler Clock.CustomElementRequest, Sub(sender, e)
                                                   requests.Add(sender)
                                                   e.Path = shape
                                               End Sub
        ' While no style is Custom, no path is requested and the left probe stays clear.
        Assert.False(IsDark(Render(), 80, 100))

        Clock.CenterPoint.Style = CenterStyle.Custom
        Clock.BigMarkers(6).Style = MarkerStyle.Custom
        Dim bitmap As Bitmap = Render()
        ' Only the two Custom elements ask for a path, each once and with itself as sender.
        Assert.Equal(New Object() {Clock.CenterPoint, Clock.BigMarkers(6)}, requests)
        ' Offset from the center (100, 100), the rectangle x -30 to -10 covers x = 80.
        Assert.True(IsDark(bitmap, 80, 100))
        Assert.True(IsDark(bitmap, 120, 100))
    End Sub

    <Fact>
    Public Sub BrushSetWhilePaintingIsPainted()
        Dim red As New SolidBrush(Color.Red)
        ' A brush set in the painting event replaces the one the hand is drawn with.
        AddHandler Clock.HourHandPainting, Sub(sender, e) DirectCast(e, Element.PaintEventArgs).Brush = red
        Clock.UpdateTime(New Date(2026, 1, 1, 3, 0, 0))
        Assert.True(IsRed(Render(), 150, 100))
    End Sub

End Class
