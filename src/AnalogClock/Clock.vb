' Implements an analog clock control that keeps a time value, turns it into values for its hour,
' minute and second hands, and paints those hands over a ring of markers and symbols. A timer
' tick, a change of UTC offset or of Running, and the Load handler all recompute the time through
' UpdateTime, which sets each hand's value and the time label. Resizing recomputes the square
' drawing rectangle, the radius and the clipping region, then passes the new radius to every
' element. The Load handler creates the default marker and symbol arrays only when none were
' assigned before it ran. Painting goes in a fixed order from background to frame, and each
' element's painting events are re-raised as clock-level events.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Math
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design

''' <summary>
''' DefaultBindingProperty names UtcOffset, so simple data binding to the control targets the offset
''' rather than the displayed time.
''' </summary>
<Description("Displays analog clock.")> _
<DebuggerNonUserCode()> _
<DebuggerDisplay("DateTime = {Value}")> _
<DefaultEvent("TimeChanged")> _
<DefaultProperty("Name")> _
<DefaultBindingProperty("UtcOffset")> _
<ToolboxBitmap(GetType(Clock), "clock.bmp")> _
Public Class Clock

#Region "Constructor"
    ''' <summary>
    ''' The order here matters: the clock rectangle is computed first so that _radius holds the real
    ''' size when the hands and center are constructed, and each element's base path is written only
    ''' after the element exists. Markers and symbols are not created here; the Load handler does
    ''' that unless their array properties were set first.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        SetClockRectangle()

        'Create new hand objects.
        _hourHand = New Hand("HourHand", _radius, 0.65, 5, 0.2, 30)
        _minuteHand = New Hand("MinuteHand", _radius, 0.8, 5, 0.2, 6)
        _secondHand = New Hand("SecondHand", _radius, 0.9, 1, 0.2, 6)
        _centerPoint = New Center(_radius, 0.03)

        'Write the hands' marker.
        HourHand.UpdateBasePath()
        MinuteHand.UpdateBasePath()
        SecondHand.UpdateBasePath()
        CenterPoint.UpdateBasePath()

    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Every element-level event below is re-raised by a private handler with the element, not the
    ''' clock, as sender, while the appearance events use the clock as sender.
    ''' </summary>
    <Description("Occurs when the clock's time changed."), Category("Property Changed")> _
    Public Event TimeChanged As System.EventHandler
    <Description("Occurs when the clock's UTC changed."), Category("Property Changed")> _
    Public Event UtcChanged As System.EventHandler
    <Description("Occurs when the clock's update changed."), Category("Property Changed")> _
    Public Event ClockRunningChanged As System.EventHandler
    <Description("Occurs when an element property changed."), Category("Elements")> _
    Public Event ElementPropertyChanged As System.ComponentModel.PropertyChangedEventHandler
    <Description("Occurs when the clock's frame color changed."), Category("Property Changed")> _
    Public Event FrameColorChanged As System.EventHandler
    <Description("Occurs when the clock's border style changed."), Category("Property Changed")> _
    Public Event BorderStyleChanged As System.EventHandler
    <Description("Occurs when the clock's update frequency changed."), Category("Property Changed")> _
    Public Event UpdateFrequencyChanged As EventHandler
    <Description("Occurs when the clock's background needs repainting."), Category("Appearance")> _
    Public Event BackgroundPaint As PaintEventHandler
    <Description("Occurs when a small-marker object needs repainting."), Category("Elements")> _
    Public Event SmallMarkerPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when a small-marker objects had been painted."), Category("Elements")> _
    Public Event SmallMarkerPainted As PaintEventHandler
    <Description("Occurs when all small-marker objects had been painted."), Category("Elements")> _
    Public Event SmallMarkersPainted As PaintEventHandler
    <Description("Occurs when a big-marker object needs repainting."), Category("Elements")> _
    Public Event BigMarkerPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when a big-marker objects had been painted."), Category("Elements")> _
    Public Event BigMarkerPainted As PaintEventHandler
    <Description("Occurs when all big-marker objects had been painted."), Category("Elements")> _
    Public Event BigMarkersPainted As PaintEventHandler
    <Description("Occurs when the clock's frame needs repainting."), Category("Appearance")> _
    Public Event FramePainting As PaintEventHandler
    <Description("Occurs when the clock's frame had been painted."), Category("Appearance")> _
    Public Event FramePainted As PaintEventHandler
    <Description("Occurs when a symbol object needs repainting."), Category("Elements")> _
    Public Event SymbolPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when a symbol objects had been painted."), Category("Elements")> _
    Public Event SymbolPainted As PaintEventHandler
    <Description("Occurs when all symbol objects had been painted."), Category("Elements")> _
    Public Event SymbolsPainted As PaintEventHandler
    <Description("Occurs when a custom symbol painting is required."), Category("Elements")> _
    Public Event CustomSymbolPainting As PaintEventHandler
    <Description("Occurs when the hour-hand object needs repainting."), Category("Elements")> _
    Public Event HourHandPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when the hour-hand object had been painted."), Category("Elements")> _
    Public Event HourHandPainted As PaintEventHandler
    <Description("Occurs when the minute-hand object needs repainting."), Category("Elements")> _
    Public Event MinuteHandPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when the minute-hand object had been painted."), Category("Elements")> _
    Public Event MinuteHandPainted As PaintEventHandler
    <Description("Occurs when the second-hand object needs repainting."), Category("Elements")> _
    Public Event SecondHandPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when the second-hand object had been painted."), Category("Elements")> _
    Public Event SecondHandPainted As PaintEventHandler
    <Description("Occurs when the center-point object needs repainting."), Category("Elements")> _
    Public Event CenterPointPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when the center-point object had been painted."), Category("Elements")> _
    Public Event CenterPointPainted As PaintEventHandler
    <Description("Occurs when a custom element's GraphicsPath object is required."), Category("Elements")> _
    Public Event CustomElementRequest As EventHandler(Of CustomElementEventArgs)
#End Region

#Region "Shared Methods"
    ''' <summary>
    ''' Returns point in circle's perimeter.
    ''' </summary>
    ''' <param name="startPoint">Indicates the point from which the new point is calculated.</param>
    ''' <param name="angle">The angle to calculate in radian.</param>
    ''' <param name="radius">Distance from startPoint ot calculates point.</param>
    ''' <returns></returns>
    ''' <remarks>the formula to calculate the point is:
    ''' p.x = d.x + cos(a) * r
    ''' p.y = d.y - sin(a) * r
    ''' in which:
    ''' p - calculated point.
    ''' d - declaration point, p correlates to.
    ''' a - declaration's angle.
    ''' r - declaration point's radius.
    ''' Because we declared clock's start (0) at 12 o' clock and the first angle we used was 90 degrees,
    ''' we must reduce this angle from each angle we want to convert to actual radiane angle.
    ''' We do this by simply changing the formula to:
    ''' p.y = d.y - sin(a) * r
    ''' </remarks>
    Public Shared Function GetPoint(ByVal startPoint As PointF, ByVal angle As Double, ByVal radius As Single) As PointF
        ' Screen y grows downward, so the sine term is subtracted to make positive angles point
        ' up. Example: start (50, 50), angle pi/2, radius 40 gives y = 50 - 40 = 10 and x = 50 + 0
        ' = 50, so the point (50, 10) is straight above the start.
        Dim y As Single = startPoint.Y - Sin(angle) * radius
        Dim x As Single = startPoint.X + Cos(angle) * radius
        Return New PointF(x, y)
    End Function

#End Region

#Region "Private Members"
    ''' <summary>
    ''' Tested bit by bit with And in SetClockRegion and OnFramePainting, so one value can ask for
    ''' both a frame and a rectangle.
    ''' </summary>
    Private _borderStyle As BorderStyles
    ''' <summary>
    ''' Always a square at the origin whose side is the smaller client dimension; see
    ''' SetClockRectangle.
    ''' </summary>
    Private _rect As RectangleF
    Private _dateTime As Date
    Private _frameColor As Color = Color.Black
    ''' <summary>
    ''' Half the side of _rect, and passed to every element as its ClockRadius.
    ''' </summary>
    Private _radius As Single
    ''' <summary>
    ''' Added to the current local time in the parameterless UpdateTime; the public overload ignores
    ''' it.
    ''' </summary>
    Private _utcOffset As TimeSpan
    ''' <summary>
    ''' WithEvents lets the Handles clauses below relay the hands' events; markers and symbols are
    ''' wired with AddHandler instead.
    ''' </summary>
    Private WithEvents _hourHand, _minuteHand, _secondHand As Hand
    Private WithEvents _centerPoint As Center
    ''' <summary>
    ''' Upper bounds of 11, 59 and 11 give 12, 60 and 12 slots, the exact lengths the array setters
    ''' demand. The slots stay Nothing until the Load handler or a setter fills them.
    ''' </summary>
    Private _bigMarkers(11) As Marker
    Private _smallMarkers(59) As Marker
    Private _symbols(11) As Symbol
    ''' <summary>
    ''' Each flag turns True once its array has been filled and wired, and it guards the OnResize
    ''' loops and the Load handler against redoing that work.
    ''' </summary>
    Private _symbolsInitalized, _bigMarkersInitalized, _smallMarkersInitalized As Boolean
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Updates clock clock's time. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTime()
        ' Ticks are used so that offsets with minutes, such as 05:30, shift the time exactly.
        _dateTime = Date.Now.AddTicks(_utcOffset.Ticks)
        ' The Static local is kept per instance between calls and is separate from the one in the
        ' public overload. Starting at -1, it makes the first call always raise TimeChanged.
        Static lastSecond As Integer = -1
        ' Step motion sets whole seconds only; otherwise the milliseconds are added, so at 12 s
        ' 500 ms the second hand gets 12.5.
        If _secondHand.Motion = HandMotion.Step Then
            _secondHand.Value = _dateTime.Second
        Else
            _secondHand.Value = _dateTime.Second + (_dateTime.Millisecond / 1000)
        End If
        ' Likewise, at minute 30 and second 45 a non-step minute hand gets 30.75.
        If MinuteHand.Motion = HandMotion.Step Then
            _minuteHand.Value = _dateTime.Minute
        Else
            _minuteHand.Value = _dateTime.Minute + (_dateTime.Second / 60)
        End If
        ' The hour hand always moves smoothly and gets the 24-hour value: 14:30 gives 14.5, and it
        ' is not reduced modulo 12 here.
        _hourHand.Value = _dateTime.Hour + (_dateTime.Minute / 60)
        ' Raising only on a change of second keeps TimeChanged at about once a second, even though
        ' a timer interval of 100 ms or less calls this many times a second.
        If lastSecond <> _dateTime.Second Then
            lastSecond = _dateTime.Second
            OnTimeChanged(New EventArgs)
        End If
        ' Only the short time text is shown, so the label changes once a minute even though this
        ' runs on every tick.
        lblTime.Text = _dateTime.ToShortTimeString()


    End Sub
    ''' <summary>
    ''' Updates clock clock's time. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateTime(ByVal dateTime As Date)
        ' Shows the given time as is, without applying UtcOffset. It repeats the logic of the
        ' parameterless overload but keeps its own lastSecond, so switching between the two
        ' overloads can raise TimeChanged within the same second.
        _dateTime = dateTime
        Static lastSecond As Integer = -1
        If _secondHand.Motion = HandMotion.Step Then
            _secondHand.Value = _dateTime.Second
        Else
            _secondHand.Value = _dateTime.Second + (_dateTime.Millisecond / 1000)
        End If
        If MinuteHand.Motion = HandMotion.Step Then
            _minuteHand.Value = _dateTime.Minute
        Else
            _minuteHand.Value = _dateTime.Minute + (_dateTime.Second / 60)
        End If
        _hourHand.Value = _dateTime.Hour + (_dateTime.Minute / 60)
        If lastSecond <> _dateTime.Second Then
            lastSecond = _dateTime.Second
            OnTimeChanged(New EventArgs)
        End If
        lblTime.Text = dateTime.ToShortTimeString()


    End Sub

    ''' <summary>
    ''' Sets the clock's rectangle to the largest square at (0, 0) that fits the client area, and
    ''' the clock's radius to half its side.
    ''' </summary>
    Private Sub SetClockRectangle()
        ' Example: a client area of 200 by 150 gives side 150, _rect (0, 0, 150, 150) and radius
        ' 75, so the clock sits at the top left and the unused width stays empty.
        Dim side As Single = Min(Me.ClientSize.Width, Me.ClientSize.Height)
        _rect = New RectangleF(0, 0, side, side)
        _radius = side / 2
    End Sub

    ''' <summary>
    ''' Updates clock's border.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetClockRegion()
        ' With the Round flag the control is clipped to an ellipse that starts one pixel above and
        ' left of the square and spans its full side, so the edge pixels of the circle stay inside
        ' the region. Without it, the region is the whole square.
        If (_borderStyle And BorderStyles.Round) <> 0 Then
            Dim path As New GraphicsPath
            path.AddEllipse(_rect.X - 1, _rect.Y - 1, _rect.Width + 1, _rect.Height + 1)
            path.CloseAllFigures()
            ' The Region is built from the path before the path is disposed, so the region does
            ' not depend on the path afterwards.
            Me.Region = New Region(path)
            path.Dispose()
        Else
            Dim path As New GraphicsPath
            path.AddRectangle(_rect)
            path.CloseAllFigures()
            Me.Region = New Region(path)
            path.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Wires an assigned array of big markers into the clock's relays and rebuilds each marker's
    ''' base path. It has the same steps as the big-marker part of the Load handler, minus creating
    ''' the markers.
    ''' </summary>
    Private Sub InitalizeBigMarkers(ByVal markerArray() As Marker)
        Dim marker As Marker
        For Each marker In markerArray
            AddHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
            AddHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
            AddHandler marker.ElementPainting, AddressOf BigMarkers_ElementPainting
            AddHandler marker.ElementPainted, AddressOf BigMarkers_ElementPainted
            marker.UpdateBasePath()
        Next
    End Sub

    ''' <summary>
    ''' The same wiring for the 60 small markers, relayed to the small-marker events.
    ''' </summary>
    Private Sub InitalizeSmallMarkers(ByVal markerArray() As Marker)
        Dim marker As Marker
        For Each marker In markerArray
            AddHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
            AddHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
            AddHandler marker.ElementPainting, AddressOf SmallMarkers_ElementPainting
            AddHandler marker.ElementPainted, AddressOf SmallMarkers_ElementPainted
            marker.UpdateBasePath()
        Next
    End Sub

    ''' <summary>
    ''' Symbols get the same property and painting wiring plus CustomSymbolPainting, but no
    ''' UpdateBasePath call, matching the Load handler.
    ''' </summary>
    Private Sub InitalizeSymbols(ByVal symbolArray() As Symbol)
        Dim symbol As Symbol
        For Each symbol In symbolArray
            AddHandler symbol.PropertyChanged, AddressOf Element_PropertyChanged
            AddHandler symbol.CustomSymbolPainting, AddressOf Symbols_ElementCustomPainting
            AddHandler symbol.ElementPainting, AddressOf Symbols_ElementPainting
            AddHandler symbol.ElementPainted, AddressOf Symbols_ElementPainted
        Next
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Indicates the clock's hour-hand.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents clock's hour-hand object."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property HourHand() As Hand
        Get
            Return _hourHand
        End Get
    End Property

    ''' <summary>
    ''' Indicates the clock's minute-hand.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents clock's minute-hand object."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property MinuteHand() As Hand
        Get
            Return _minuteHand
        End Get
    End Property

    ''' <summary>
    ''' Indicates the clock's second-hand.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents clock's second-hand object."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SecondHand() As Hand
        Get
            Return _secondHand
        End Get
    End Property

    ''' <summary>
    ''' Indicates the clock's center-point.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents clock's center-point object."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property CenterPoint() As Center
        Get
            Return _centerPoint
        End Get
    End Property

    ''' <summary>
    ''' Indicates the clock's big-marker array.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents an array of clock's big-markers."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ElementArrayConverter))> _
    <EditorAttribute(GetType(ElementArrayEditor), GetType(UITypeEditor))> _
    Public Property BigMarkers() As Marker()
        Get
            Return _bigMarkers
        End Get
        Set(ByVal Value As Marker())
            ' Any non-null array of the wrong length is rejected, because the painting and resize
            ' loops assume exactly 12 big markers.
            If Value Is Nothing Then Throw New ArgumentNullException("bigMarkers")
            If Value.Length <> 12 Then Throw New ArgumentOutOfRangeException("bigMarkers", Value, "The clock must have 12 big-markers!")
            ' Handlers are attached only on the first assignment or when the first element is a
            ' different object. Assigning the same array again therefore does not add a second
            ' subscription to each marker. Only element 0 is compared, so an array that keeps the
            ' first marker but replaces others is not re-wired.
            If _bigMarkersInitalized = False OrElse _bigMarkers(0) IsNot Value(0) Then
                InitalizeBigMarkers(Value)
                _bigMarkersInitalized = True
            End If
            _bigMarkers = Value
            ' Invalidate(False) asks for a repaint of this control only, not of any child
            ' controls.
            Me.Invalidate(False)
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's small-marker array.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents an array of clock's small-markers."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ElementArrayConverter))> _
    <EditorAttribute(GetType(ElementArrayEditor), GetType(UITypeEditor))> _
    Public Property SmallMarkers() As Marker()
        Get
            Return _smallMarkers
        End Get
        Set(ByVal Value As Marker())
            If Value Is Nothing Then Throw New ArgumentNullException("smallMarkers")
            ' Sixty small markers, one every 6 degrees around the dial.
            If Value.Length <> 60 Then Throw New ArgumentOutOfRangeException("smallMarkers", Value, "The clock must have 60 small-markers!")
            ' Same re-wiring rule as BigMarkers: only on the first assignment or when element 0 is
            ' a different object.
            If _smallMarkersInitalized = False OrElse _smallMarkers(0) IsNot Value(0) Then
                InitalizeSmallMarkers(Value)
                _smallMarkersInitalized = True
            End If
            _smallMarkers = Value
            Me.Invalidate(False)
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's symbols array.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Represents an array of clock's symbols."), Category("Elements")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    <TypeConverter(GetType(ElementArrayConverter))> _
    <EditorAttribute(GetType(ElementArrayEditor), GetType(UITypeEditor))> _
    Public Property Symbols() As Symbol()
        Get
            Return _symbols
        End Get
        Set(ByVal Value As Symbol())
            If Value Is Nothing Then Throw New ArgumentNullException("symbols")
            ' One symbol per hour position, matching the 12 created in the Load handler.
            If Value.Length <> 12 Then Throw New ArgumentOutOfRangeException("symbols", Value, "The clock must have 12 symbols!")
            ' Same re-wiring rule as the marker arrays, keyed on element 0.
            If _symbolsInitalized = False OrElse _symbols(0) IsNot Value(0) Then
                InitalizeSymbols(Value)
                _symbolsInitalized = True
            End If
            _symbols = Value
            Me.Invalidate(False)
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's coordinated universal time (UTC) offset.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Indicates the clock's Coordinated Universal Time (UTC) offset."), Category("Behavior"), _
     Bindable(True), RefreshProperties(RefreshProperties.Repaint), DefaultValue(GetType(TimeSpan), "00:00:00")> _
    Public Property UtcOffset() As TimeSpan
        Get
            Return _utcOffset
        End Get
        Set(ByVal Value As TimeSpan)
            ' Both bounds are inclusive, so 23:59 and -23:59 are accepted and 1.00:00:00 throws.
            If Value < TimeSpan.Parse("-23:59:00") OrElse Value > TimeSpan.Parse("23:59:00") Then Throw New ArgumentOutOfRangeException("utcOffset", Value, "The value must be in the range -23:59:00 to 23:59:00.")
            ' Setting an equal value does nothing and raises no event. On a change the time is
            ' recomputed at once, so Value and the hands reflect the new offset before UtcChanged
            ' fires.
            If _utcOffset <> Value Then
                _utcOffset = Value
                UpdateTime()
                OnUtcChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's frame color.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Indicates the clock's frame color."), Category("Appearance"), _
     Bindable(True), DefaultValue(GetType(Color), "Black")> _
    Public Property FrameColor() As Color
        Get
            Return _frameColor
        End Get
        Set(ByVal Value As Color)
            ' Only the frame color changed, so a repaint is requested instead of recomputing
            ' geometry.
            If _frameColor <> Value Then
                _frameColor = Value
                Me.Invalidate(False)
                OnFrameColorChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the clock is running.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Indicates whether the clock is running."), Category("Behavior"), _
     Bindable(True), DefaultValue(True)> _
    Public Property Running() As Boolean
        Get
            ' Running is the timer's Enabled state and has no separate field, so turning off the
            ' timer in any other way also reads as not running.
            Return UpdateTimer.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' UpdateTime runs on both start and stop, so a stopped clock shows the time at the
            ' moment it stopped.
            If UpdateTimer.Enabled <> Value Then
                UpdateTimer.Enabled = Value
                UpdateTime()
                OnClockRunningChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's border style.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Indicates the clock's border style"), Category("Appearance"), _
     Bindable(True), DefaultValue(GetType(BorderStyles), "None")> _
    Public Property BorderStyle() As BorderStyles
        Get
            Return _borderStyle
        End Get
        Set(ByVal Value As BorderStyles)
            ' Enum.IsDefined accepts only values declared by name, so a flag combination is
            ' allowed only if BorderStyles declares that combination itself.
            If Not System.Enum.IsDefined(GetType(BorderStyles), Value) Then Throw New InvalidEnumArgumentException("borderStyle", CInt(Value), GetType(BorderStyles))
            If _borderStyle <> Value Then
                _borderStyle = Value
                ' The region must change with the style because the Round flag picks the circular
                ' clip. Refresh repaints at once so the frame matches the new region.
                SetClockRegion()
                Me.Refresh()
                OnBorderStyleChanged(New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's update frequency in milliseconds.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Indicates the clock's update frequency (in milliseconds)."), Category("Behavior"), _
     Bindable(True), DefaultValue(100)> _
    Public Property UpdateFrequency() As Integer
        Get
            ' The frequency is the timer interval in milliseconds; the timer itself is what calls
            ' UpdateTime.
            Return UpdateTimer.Interval
        End Get
        Set(ByVal Value As Integer)
            ' Only divisors of 100 from 1 to 100 pass. IEEERemainder(100, 25) = 100 - 25 * 4 = 0
            ' accepts 25. IEEERemainder(100, 30) = 100 - 30 * 3 = 10 rejects 30. Zero and negative
            ' values fail the range test before the division.
            If (Value > 100 OrElse Value < 1) OrElse (IEEERemainder(100, Value) <> 0.0) Then
                Dim message As New StringBuilder
                message.AppendLine("The value should be in the range 1 to 100 and must divide 100 without a remainder.")
                message.AppendLine("Example:")
                message.AppendLine("1")
                message.AppendLine("2")
                message.AppendLine("4")
                message.AppendLine("5")
                message.AppendLine("10")
                message.AppendLine("20")
                message.AppendLine("25")
                message.AppendLine("50")
                message.AppendLine("100")
                Throw New ArgumentOutOfRangeException("updateFrequency", Value, message.ToString)
            End If
            ' No equality check here, so UpdateFrequencyChanged is raised even when the same
            ' interval is set again.
            UpdateTimer.Interval = Value
            OnUpdateFrequencyChanged(New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Indicates the clock's date and time.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("The clock's date and time."), Category("Behavior")> _
    Public ReadOnly Property Value() As Date
        Get
            ' Holds the time from the last UpdateTime call, not a fresh reading, so it is only as
            ' current as the last tick, Load or property change.
            Return _dateTime
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Rectangle() As RectangleF
        Get
            Return _rect
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Radius() As Single
        Get
            Return _radius
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Initialized() As Boolean
        Get
            ' True only after all three element arrays have been filled, either by the Load
            ' handler or by the array setters.
            Return _bigMarkersInitalized And _smallMarkersInitalized And _symbolsInitalized
        End Get
    End Property
#End Region

#Region "Event Handlers"
    Private Sub Clock_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Each array is built here only if no setter filled it before Load. An array assigned
        ' through a property setter before Load is kept as is.
        If _smallMarkersInitalized = False Then
            For i As Integer = 0 To 59
                ' Positions are in degrees counter-clockwise from 3 o'clock, so 90 is 12 o'clock.
                ' Example: i = 0 gives 90, i = 15 gives 0 (3 o'clock), and i = 20 gives -30, which
                ' wraps to 330. The wrapped angle also forms the name, as in SmallMarker330.
                Dim angle As Integer = 90 - i * 6
                If angle < 0 Then angle += 360
                Dim marker As New Marker("SmallMarker" & angle, _radius, 1, angle, Color.Black, 1, 0.03, True)
                _smallMarkers(i) = marker
                AddHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
                AddHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
                AddHandler marker.ElementPainting, AddressOf SmallMarkers_ElementPainting
                AddHandler marker.ElementPainted, AddressOf SmallMarkers_ElementPainted
                marker.UpdateBasePath()
            Next i
            _smallMarkersInitalized = True
        End If
        If _bigMarkersInitalized = False Then
            For i As Integer = 0 To 11
                ' Steps of 30 degrees: i = 0 gives 90 at 12 o'clock, i = 3 gives 0 at 3 o'clock,
                ' and i = 4 gives -30, stored as 330.
                Dim angle As Integer = 90 - i * 30
                If angle < 0 Then angle += 360
                Dim marker As New Marker("BigMarker" & angle, _radius, 1, angle, Color.Black, 1, 0.06)
                _bigMarkers(i) = marker
                AddHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
                AddHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
                AddHandler marker.ElementPainting, AddressOf BigMarkers_ElementPainting
                AddHandler marker.ElementPainted, AddressOf BigMarkers_ElementPainted
                marker.UpdateBasePath()
            Next i
            _bigMarkersInitalized = True
        End If
        If _symbolsInitalized = False Then
            For i As Integer = 0 To 11
                ' Same 30-degree steps as the big markers. The loop index i is also passed to the
                ' Symbol constructor.
                Dim angle As Integer = 90 - i * 30
                If angle < 0 Then angle += 360
                Dim symbol As New Symbol("Symbol" & angle, _radius, 0.82, angle, i, New Point(1, 1))
                _symbols(i) = symbol
                AddHandler symbol.PropertyChanged, AddressOf Element_PropertyChanged
                AddHandler symbol.CustomSymbolPainting, AddressOf Symbols_ElementCustomPainting
                AddHandler symbol.ElementPainting, AddressOf Symbols_ElementPainting
                AddHandler symbol.ElementPainted, AddressOf Symbols_ElementPainted
            Next i
            _symbolsInitalized = True
        End If
        ' Sets the hands and Value before the first paint, so the clock does not show a default
        ' time.
        UpdateTime()
    End Sub

    Private Sub UpdateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        ' Each tick reads the current time again, so the hands follow the clock without needing
        ' anything else to call UpdateTime.
        UpdateTime()
    End Sub

    Private Sub Clock_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Enabling or disabling the control starts or stops the clock through the Running setter,
        ' which also raises ClockRunningChanged.
        Me.Running = Me.Enabled
    End Sub

    Private Sub Elements_CustomElementRequest(ByVal sender As Object, ByVal e As CustomElementEventArgs) Handles _hourHand.CustomElementRequest, _minuteHand.CustomElementRequest, _secondHand.CustomElementRequest, _centerPoint.CustomElementRequest
        ' Hands and center reach this through Handles, and markers through the AddHandler calls.
        ' The request is forwarded unchanged with the element as sender.
        RaiseEvent CustomElementRequest(sender, e)
    End Sub

    Private Sub _hourHand_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _hourHand.ElementPainted
        ' This handler and the ones that follow re-raise one element's painting event as the
        ' matching clock event, keeping the element as sender and reusing the same PaintEventArgs.
        RaiseEvent HourHandPainted(sender, e)
    End Sub

    Private Sub _hourHand_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _hourHand.ElementPainting
        RaiseEvent HourHandPainting(sender, e)
    End Sub

    Private Sub _minuteHand_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _minuteHand.ElementPainted
        RaiseEvent MinuteHandPainted(sender, e)
    End Sub

    Private Sub _minuteHand_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _minuteHand.ElementPainting
        RaiseEvent MinuteHandPainting(sender, e)
    End Sub

    Private Sub _secondHand_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _secondHand.ElementPainted
        RaiseEvent SecondHandPainted(sender, e)
    End Sub

    Private Sub _secondHand_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _secondHand.ElementPainting
        RaiseEvent SecondHandPainting(sender, e)
    End Sub

    Private Sub _centerPoint_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _centerPoint.ElementPainted
        RaiseEvent CenterPointPainted(sender, e)
    End Sub

    Private Sub _centerPoint_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _centerPoint.ElementPainting
        RaiseEvent CenterPointPainting(sender, e)
    End Sub

    ''' <summary>
    ''' Wired by AddHandler, not Handles, because markers are held in arrays rather than WithEvents
    ''' fields.
    ''' </summary>
    Private Sub BigMarkers_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs)
        RaiseEvent BigMarkerPainting(sender, e)
    End Sub

    Private Sub BigMarkers_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RaiseEvent BigMarkerPainted(sender, e)
    End Sub

    Private Sub SmallMarkers_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs)
        RaiseEvent SmallMarkerPainting(sender, e)
    End Sub

    Private Sub SmallMarkers_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RaiseEvent SmallMarkerPainted(sender, e)
    End Sub

    Private Sub Symbols_ElementPainting(ByVal sender As Object, ByVal e As PaintEventArgs)
        RaiseEvent SymbolPainting(sender, e)
    End Sub

    Private Sub Symbols_ElementPainted(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RaiseEvent SymbolPainted(sender, e)
    End Sub

    Private Sub Symbols_ElementCustomPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Forwards a symbol's own custom-painting event as CustomSymbolPainting.
        RaiseEvent CustomSymbolPainting(sender, e)
    End Sub

    Private Sub Element_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Handles _hourHand.PropertyChanged, _minuteHand.PropertyChanged, _secondHand.PropertyChanged, _centerPoint.PropertyChanged
        ' Any element property change repaints the whole clock, so a changed color or size appears
        ' without further calls.
        Me.Invalidate(False)
        RaiseEvent ElementPropertyChanged(sender, e)
    End Sub

#End Region

#Region "Overrides"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        'Draw clock's background.
        OnBackgroundPaint(e)

        'Draw all small-markers.
        For Each marker In _smallMarkers
            ' The small markers are painted first, so everything drawn after them can cover them.
            Try
                marker.Paint(e)
            Catch ex As Exception
                Throw
            End Try
        Next
        OnSmallMarkersPainted(e)

        'Draw all big-markers.
        For Each marker In _bigMarkers
            ' No Nothing check on the arrays, so painting relies on the Load handler or the
            ' setters having filled them.
            marker.Paint(e)
        Next
        OnBigMarkersPainted(e)

        'Draw all symbols.
        For Each symbol In _symbols
            symbol.Paint(e)
        Next
        OnSymbolsPainted(e)

        'Draw all hands.
        _hourHand.Paint(e)
        ' The hour, minute and second hands are drawn in that order, so the second hand ends up on
        ' top and the center is then drawn over all three.
        _minuteHand.Paint(e)
        _secondHand.Paint(e)

        'Draw center point.
        _centerPoint.Paint(e)

        'Draw the rim.
        OnFramePainting(e)

        'Inform that the painting is complete.
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Handlers of BackgroundPaint draw beneath everything else, since this runs before any element
    ''' is painted.
    ''' </summary>
    Protected Overridable Sub OnBackgroundPaint(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent BackgroundPaint(Me, e)
    End Sub

    Protected Overridable Sub OnSmallMarkersPainted(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent SmallMarkersPainted(Me, e)
    End Sub

    Protected Overridable Sub OnBigMarkersPainted(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent BigMarkersPainted(Me, e)
    End Sub

    Protected Overridable Sub OnSymbolsPainted(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent SymbolsPainted(Me, e)
    End Sub

    ''' <summary>
    ''' FramePainting fires before the rim is drawn and FramePainted after, so handlers can draw
    ''' under or over the frame.
    ''' </summary>
    Protected Overridable Sub OnFramePainting(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent FramePainting(Me, e)

        'Draw the rim.
        Dim pen As New Pen(_frameColor)
        ' RoundFrame and FixedSingle are tested separately, so a style with both draws a circle
        ' and a square. Width and height are reduced by 1 so the right and bottom strokes fall
        ' inside the square, not one pixel beyond it.
        If (_borderStyle And BorderStyles.RoundFrame) <> 0 Then
            e.Graphics.DrawEllipse(pen, _rect.X, _rect.Y, _rect.Width - 1, _rect.Height - 1)
        End If
        If (_borderStyle And BorderStyles.FixedSingle) <> 0 Then
            e.Graphics.DrawRectangle(pen, _rect.X, _rect.Y, _rect.Width - 1, _rect.Height - 1)
        End If
        pen.Dispose()

        OnFramePainted(e)
    End Sub

    Protected Overridable Sub OnFramePainted(ByVal e As PaintEventArgs)
        'Raise the event.
        RaiseEvent FramePainted(Me, e)
    End Sub

    ''' <summary>
    ''' Every element receives the new radius. The array loops are guarded by the flags because
    ''' their slots are Nothing until Load or a setter fills them.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        'Change the sizes of the clock's elements according to the new clock's size.
        SetClockRectangle()
        ' The region must follow the new rectangle, or a round clock would keep its old clip size.
        SetClockRegion()
        _centerPoint.ClockRadius = _radius
        _hourHand.ClockRadius = _radius
        _minuteHand.ClockRadius = _radius
        _secondHand.ClockRadius = _radius
        If _bigMarkersInitalized Then
            For Each marker In _bigMarkers
                marker.ClockRadius = _radius
            Next
        End If
        If _smallMarkersInitalized Then
            For Each marker In _smallMarkers
                marker.ClockRadius = _radius
            Next
        End If
        If _symbolsInitalized Then
            For Each symbol In _symbols
                symbol.ClockRadius = _radius
            Next
        End If
    End Sub

    ''' <summary>
    ''' This method and the others below are Overridable, so a derived control can react before or
    ''' instead of raising the event, and each raises its event with the clock as sender.
    ''' </summary>
    Protected Overridable Sub OnTimeChanged(ByVal e As System.EventArgs)
        RaiseEvent TimeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Called by the UtcOffset setter after the time has already been recomputed.
    ''' </summary>
    Protected Overridable Sub OnUtcChanged(ByVal e As System.EventArgs)
        RaiseEvent UtcChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Called only when the frame color actually changed.
    ''' </summary>
    Protected Overridable Sub OnFrameColorChanged(ByVal e As System.EventArgs)
        RaiseEvent FrameColorChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Raised after both the region and the repaint have been updated.
    ''' </summary>
    Protected Overridable Sub OnBorderStyleChanged(ByVal e As System.EventArgs)
        RaiseEvent BorderStyleChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Raised on every valid assignment to UpdateFrequency, even when the interval did not change.
    ''' </summary>
    Protected Overridable Sub OnUpdateFrequencyChanged(ByVal e As System.EventArgs)
        RaiseEvent UpdateFrequencyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Raised after the timer state and the time have both been updated.
    ''' </summary>
    Protected Overridable Sub OnClockRunningChanged(ByVal e As System.EventArgs)
        RaiseEvent ClockRunningChanged(Me, e)
    End Sub

#End Region

End Class
