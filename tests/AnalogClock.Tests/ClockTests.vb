Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Drawing.Design
Imports AnalogClock

Public Class ClockTests
    Inherits ClockFixture

    ''' <summary>
    ''' Looks up the child control keyed "lblTime"; the checks compare its text with
    ''' ToShortTimeString of the shown time.
    ''' </summary>
    Private ReadOnly Property TimeLabel() As String
        Get
            Return Clock.Controls("lblTime").Text
        End Get
    End Property

    <Fact>
    Public Sub NewClockOpensWithItsBackgroundImage()
        Assert.NotNull(Clock.BackgroundImage)
    End Sub

    <Fact>
    Public Sub RunningClockShowsTheCurrentTimePlusOffsetEachSecond()
        Dim changes As Integer
        ' Setting the offset before attaching the handler keeps any update it causes out of the
        ' count.
        Clock.UtcOffset = TimeSpan.FromHours(1)
        AddHandler Clock.TimeChanged, Sub() changes += 1
        Clock.Running = True
        ' At one change per second, about 2500 ms gives two or three changes; allowing up to 4
        ' leaves room for timer jitter.
        Pump(2500)
        Assert.InRange(changes, 2, 4)
        ' Value may trail local Now plus the one-hour offset by up to half a second, but it never
        ' leads it.
        Assert.InRange((Date.Now.AddHours(1) - Clock.Value).TotalSeconds, 0, 0.5)
        ' The hour hand follows minutes but not seconds: 14:30 reads 14 + 30 / 60 = 14.5.
        Assert.Equal(CSng(Clock.Value.Hour + Clock.Value.Minute / 60), Clock.HourHand.Value)
        Assert.Equal(Clock.Value.ToShortTimeString(), TimeLabel)
    End Sub

    <Theory>
    <InlineData(HandMotion.Step, 30.0F, 45.0F)>
    <InlineData(HandMotion.Sweep, 30.75F, 45.5F)>
    Public Sub GivenTimeSetsTheHands(ByVal motion As HandMotion, ByVal minute As Single, ByVal second As Single)
        Clock.MinuteHand.Motion = motion
        Clock.SecondHand.Motion = motion
        Dim time As New Date(2026, 1, 1, 14, 30, 45, 500)
        Clock.UpdateTime(time)
        ' The hour hand keeps its own motion in both rows; 14.5 rather than 14.5125 shows the 45
        ' seconds never reach it.
        Assert.Equal(14.5F, Clock.HourHand.Value)
        ' At 14:30:45.500, Step keeps whole units, 30 and 45, while Sweep gives minute 30 + 45 /
        ' 60 = 30.75, ignoring milliseconds, and second 45 + 500 / 1000 = 45.5.
        Assert.Equal(minute, Clock.MinuteHand.Value)
        Assert.Equal(second, Clock.SecondHand.Value)
        Assert.Equal(time.ToShortTimeString(), TimeLabel)
    End Sub

    <Fact>
    Public Sub UtcOffsetShiftsTheShownTimeWithinADay()
        Dim changes As Integer
        AddHandler Clock.UtcChanged, Sub() changes += 1
        Clock.UtcOffset = TimeSpan.FromHours(2)
        Assert.Equal(1, changes)
        ' Value is computed before Date.Now is read here, so the gap comes out just under two
        ' hours; 1.99 leaves 36 seconds of slack.
        Assert.InRange((Clock.Value - Date.Now).TotalHours, 1.99, 2)
        Assert.Equal(Clock.Value.ToShortTimeString(), TimeLabel)

        ' An offset of a whole day either way is refused, so accepted offsets lie strictly between
        ' -24 and +24 hours.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.UtcOffset = TimeSpan.FromHours(24))
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.UtcOffset = TimeSpan.FromHours(-24))
        Clock.UtcOffset = TimeSpan.Parse("-23:59:00")
        ' The count moving from 1 to 2 shows that the two refused assignments raised no
        ' UtcChanged.
        Assert.Equal(2, changes)
    End Sub

    <Fact>
    Public Sub StoppingFreezesTheTimeAndStartingResumesIt()
        Dim changes As Integer
        AddHandler Clock.ClockRunningChanged, Sub() changes += 1
        ' The fixture clock starts stopped, so Value must stay frozen while messages are pumped.
        Dim frozen As Date = Clock.Value
        Pump(1200)
        Assert.Equal(frozen, Clock.Value)

        Clock.Running = True
        ' Starting refreshes Value at once instead of waiting for the first tick.
        Assert.True(Clock.Value > Date.Now.AddSeconds(-1))
        Clock.Enabled = False
        Assert.False(Clock.Running)
        ' Disabling the control stops the clock too, so the start and this stop make exactly two
        ' events.
        Assert.Equal(2, changes)
    End Sub

    <Fact>
    Public Sub UpdateFrequencySetsTheTimerInterval()
        Dim changes As Integer
        AddHandler Clock.UpdateFrequencyChanged, Sub() changes += 1
        Clock.UpdateFrequency = 50
        Assert.Equal(50, Clock.UpdateFrequency)
        Assert.Equal(1, changes)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.UpdateFrequency = 0)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.UpdateFrequency = 150)
        ' The refused values 0 and 150 leave the earlier 50 in place.
        Assert.Equal(50, Clock.UpdateFrequency)
    End Sub

    <Fact>
    Public Sub BorderStylesShapeTheRegionAndDrawTheFrame()
        Clock.FrameColor = Color.Red
        Clock.BorderStyle = BorderStyles.Round
        ' Round clips the region to the circle, cutting off the corner (2, 2) while keeping the
        ' center, and draws no frame at the left edge.
        Assert.False(Clock.Region.IsVisible(2, 2))
        Assert.True(Clock.Region.IsVisible(100, 100))
        Assert.False(IsRed(Render(), 0, 100))

        Clock.BorderStyle = BorderStyles.FixedSingle
        Assert.True(Clock.Region.IsVisible(2, 2))
        Dim bitmap As Bitmap = Render()
        Assert.True(IsRed(bitmap, 0, 0) AndAlso IsRed(bitmap, 199, 100))

        Clock.BorderStyle = BorderStyles.RoundFrame
        bitmap = Render()
        Assert.False(IsRed(bitmap, 0, 0))
        ' The circular frame leaves the corner clear; either of two neighbouring pixels at the
        ' leftmost point may carry the rim.
        Assert.True(IsRed(bitmap, 0, 99) OrElse IsRed(bitmap, 0, 100))

        ' Round with the square frame: the rim's circle is not drawn.
        Clock.BorderStyle = BorderStyles.RoundFixedSingle
        Assert.False(Clock.Region.IsVisible(2, 2))
        bitmap = Render()
        Assert.True(IsRed(bitmap, 0, 100))
        ' A rim of radius 100 about (100, 100) would cross the diagonal near x = y = 100 - 100 /
        ' sqrt(2), about 29.3, which lies inside the probed span 25 to 34.
        Assert.False(Enumerable.Range(25, 10).Any(Function(i) IsRed(bitmap, i, i)))

        ' Border styles cannot be combined as flags; a value that is not one defined style is
        ' refused.
        Assert.Throws(Of InvalidEnumArgumentException)(Sub() Clock.BorderStyle = BorderStyles.Round Or BorderStyles.RoundFrame)
    End Sub

    <Fact>
    Public Sub ElementArraysRefuseWrongArraysAndWireGivenOnes()
        Assert.Throws(Of ArgumentNullException)(Sub() Clock.BigMarkers = Nothing)
        Assert.Throws(Of ArgumentNullException)(Sub() Clock.SmallMarkers = Nothing)
        Assert.Throws(Of ArgumentNullException)(Sub() Clock.Symbols = Nothing)
        ' VB array bounds are inclusive, so these arrays hold 60, 12 and 11 elements, while arrays
        ' of 12, 60 and 12 are accepted below.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.BigMarkers = New Marker(59) {})
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.SmallMarkers = New Marker(11) {})
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Clock.Symbols = New Symbol(10) {})

        ' The angle 90 - i * 30 puts index 3 at 0, three o'clock, and the small markers step by 6
        ' degrees.
        Dim big As Marker() = Enumerable.Range(0, 12).Select(Function(i) New Marker("Big" & i, 100, 1, 90 - i * 30, Color.Black, 1, 0.06)).ToArray()
        Dim small As Marker() = Enumerable.Range(0, 60).Select(Function(i) New Marker("Small" & i, 100, 1, 90 - i * 6, Color.Black, 1, 0.03)).ToArray()
        Dim symbols As Symbol() = Enumerable.Range(0, 12).Select(Function(i) New Symbol("Symbol" & i, 100, 0.82, 90 - i * 30, i, Point.Empty)).ToArray()
        Clock.BigMarkers = big
        ' Assigning the same array twice must not wire its elements twice, as the single entry per
        ' change below shows.
        Clock.BigMarkers = big
        Clock.SmallMarkers = small
        Clock.Symbols = symbols

        Dim changed As New List(Of Object)
        AddHandler Clock.ElementPropertyChanged, Sub(sender, e) changed.Add(sender)
        big(5).Color = Color.Blue
        ' Repeating an unchanged value raises no event.
        big(5).Color = Color.Blue
        small(7).Visible = False
        symbols(2).Text = "two"
        Assert.Equal(New Object() {big(5), small(7), symbols(2)}, changed)

        Dim painting As New List(Of Object)
        AddHandler Clock.BigMarkerPainting, Sub(sender, e) painting.Add(sender)
        AddHandler Clock.SmallMarkerPainting, Sub(sender, e) painting.Add(sender)
        AddHandler Clock.SymbolPainting, Sub(sender, e) painting.Add(sender)
        Render()
        ' Hiding small(7) above leaves 12 + 59 + 12 = 83 painted elements.
        Assert.Equal(83, painting.Count)
        Assert.Contains(big(0), painting)
        Assert.Contains(small(0), painting)
        Assert.Contains(symbols(0), painting)
    End Sub

    <Fact>
    Public Sub PaintingEventsFollowTheDrawingOrder()
        Dim order As New List(Of String)
        ' Logging only first occurrences collapses the per-element repeats, so the list shows the
        ' order in which each kind of event first fires.
        Dim log As Action(Of String) = Sub(name) If Not order.Contains(name) Then order.Add(name)
        AddHandler Clock.BackgroundPaint, Sub() log("Background")
        AddHandler Clock.SmallMarkerPainting, Sub() log("SmallMarkerPainting")
        AddHandler Clock.SmallMarkerPainted, Sub() log("SmallMarkerPainted")
        AddHandler Clock.SmallMarkersPainted, Sub() log("SmallMarkersPainted")
        AddHandler Clock.BigMarkerPainting, Sub() log("BigMarkerPainting")
        AddHandler Clock.BigMarkerPainted, Sub() log("BigMarkerPainted")
        AddHandler Clock.BigMarkersPainted, Sub() log("BigMarkersPainted")
        AddHandler Clock.SymbolPainting, Sub() log("SymbolPainting")
        AddHandler Clock.SymbolPainted, Sub() log("SymbolPainted")
        AddHandler Clock.SymbolsPainted, Sub() log("SymbolsPainted")
        AddHandler Clock.HourHandPainting, Sub() log("HourHandPainting")
        AddHandler Clock.HourHandPainted, Sub() log("HourHandPainted")
        AddHandler Clock.MinuteHandPainting, Sub() log("MinuteHandPainting")
        AddHandler Clock.MinuteHandPainted, Sub() log("MinuteHandPainted")
        AddHandler Clock.SecondHandPainting, Sub() log("SecondHandPainting")
        AddHandler Clock.SecondHandPainted, Sub() log("SecondHandPainted")
        AddHandler Clock.CenterPointPainting, Sub() log("CenterPointPainting")
        AddHandler Clock.CenterPointPainted, Sub() log("CenterPointPainted")
        AddHandler Clock.FramePainting, Sub() log("FramePainting")
        AddHandler Clock.FramePainted, Sub() log("FramePainted")
        Render()
        ' Drawing runs from back to front, with the hands before the center point and the frame
        ' last; each group's per-element events come before its closing plural event.
        Assert.Equal(New String() {"Background", "SmallMarkerPainting", "SmallMarkerPainted", "SmallMarkersPainted",
                                   "BigMarkerPainting", "BigMarkerPainted", "BigMarkersPainted",
                                   "SymbolPainting", "SymbolPainted", "SymbolsPainted",
                                   "HourHandPainting", "HourHandPainted", "MinuteHandPainting", "MinuteHandPainted",
                                   "SecondHandPainting", "SecondHandPainted", "CenterPointPainting", "CenterPointPainted",
                                   "FramePainting", "FramePainted"}, order)
    End Sub

    <Fact>
    Public Sub ElementsFollowTheNewRadius()
        Clock.Size = New Size(301, 300)
        ' The smaller side decides: a 301 x 300 size gives a 300 x 300 square at the origin and a
        ' radius of 150, which the symbols take as their ClockRadius.
        Assert.Equal(New RectangleF(0, 0, 300, 300), Clock.Rectangle)
        Assert.Equal(150.0F, Clock.Symbols(0).ClockRadius)
        Clock.UpdateTime(New Date(2026, 1, 1, 3, 0, 0))
        Dim bitmap As Bitmap = Render()
        ' x = 240 and x = 296 lie 90 and 146 pixels right of the new center (150, 150), beyond a
        ' 200-pixel drawing, so dark pixels there show that the three o'clock drawing follows the
        ' new radius.
        Assert.True(IsDark(bitmap, 240, 150))
        Assert.True(IsDark(bitmap, 296, 150))
    End Sub

    <Fact>
    Public Sub SymbolStylesTakeTheirTextOrPaintThroughTheEvent()
        Dim symbol As Symbol = Clock.Symbols(3)
        symbol.Style = SymbolStyle.Classic
        Assert.Equal("III", symbol.Text)
        symbol.Style = SymbolStyle.Numeric
        Assert.Equal("3", symbol.Text)

        Dim painted As New List(Of Object)
        AddHandler Clock.CustomSymbolPainting, Sub(sender, e) painted.Add(sender)
        ' Custom clears the text and raises CustomSymbolPainting on render, only for this symbol
        ' and with it as sender.
        symbol.Style = SymbolStyle.Custom
        Assert.Equal("", symbol.Text)
        Render()
        Assert.Equal(New Object() {symbol}, painted)
    End Sub

    ''' <summary>
    ''' The symbol at three o'clock, given a long text, lies along the rim when turned.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub SymbolsPrintUprightOrTurned(ByVal upright As Boolean)
        Clock.Symbols(3).Text = "88888"
        Clock.Symbols(3).Upright = upright
        Dim bitmap As Bitmap = Render()
        ' The dark pixels right of the center, x 150 to 191 and y 70 to 130, give the text's
        ' bounding box.
        Dim dark = From x In Enumerable.Range(150, 42), y In Enumerable.Range(70, 61) Where IsDark(bitmap, x, y) Select New Point(x, y)
        Dim width As Integer = dark.Max(Function(p) p.X) - dark.Min(Function(p) p.X)
        Dim height As Integer = dark.Max(Function(p) p.Y) - dark.Min(Function(p) p.Y)
        ' Turned text follows the rim, which runs vertically at three o'clock, so its box is
        ' taller than it is wide.
        Assert.Equal(upright, width > height)
    End Sub

    <Fact>
    Public Sub DesignerRecreatesSymbolsAndFindsTheArrayEditors()
        Dim symbol As Symbol = Clock.Symbols(2)
        symbol.Style = SymbolStyle.Classic
        Dim converter As TypeConverter = TypeDescriptor.GetConverter(symbol)
        ' The InstanceDescriptor is the form designers serialize into code; invoking it must
        ' rebuild a symbol equal to the original on all seven compared properties.
        Dim copy As Symbol = DirectCast(DirectCast(converter.ConvertTo(symbol, GetType(InstanceDescriptor)), InstanceDescriptor).Invoke(), Symbol)
        Assert.Equal(New Object() {symbol.Name, symbol.Angle, symbol.Text, symbol.Style, symbol.Offset, symbol.ClockRadius, symbol.RelativeRadius},
                     New Object() {copy.Name, copy.Angle, copy.Text, copy.Style, copy.Offset, copy.ClockRadius, copy.RelativeRadius})
        ' Symbol 2 in Classic style reads II, so the display string is "Symbol: {II}".
        Assert.Equal("Symbol: {II}", converter.ConvertToString(symbol))

        For Each name As String In {"BigMarkers", "SmallMarkers", "Symbols"}
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(Clock)(name)
            Assert.IsType(Of ElementArrayConverter)(prop.Converter)
            ' The converter exposes one property per array element, which makes 12, 60 and 12 of
            ' them.
            Assert.Equal(DirectCast(prop.GetValue(Clock), Array).Length, prop.Converter.GetProperties(prop.GetValue(Clock)).Count)
            Assert.IsType(Of ElementArrayEditor)(prop.GetEditor(GetType(UITypeEditor)))
        Next
    End Sub

End Class
