Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Represents a hand of the clock. It points at 90 - Value x the degrees of one unit, so an
''' hour hand (30 degrees an hour) with the value 3 points at three o'clock.
''' </summary>
<DefaultProperty("Value")> _
<DebuggerNonUserCode()> _
Public Class Hand
    Inherits PathElement

#Region " Fields "

    Private _value As Single
    Private _width As Single
    Private _style As HandStyle
    Private _motion As HandMotion
    ''' <summary>
    ''' The length of the hand behind the center, relative to the clock's radius.
    ''' </summary>
    Private ReadOnly _relativeTail As Single
    ''' <summary>
    ''' The degrees that one unit of Value turns the hand: 30 for hours, 6 for minutes and
    ''' seconds.
    ''' </summary>
    Private ReadOnly _degreesPerUnit As Single

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates the time unit that the hand shows, such as 14.5 hours at 14:30.
    ''' </summary>
    <Description("Indicates the time unit that the hand shows."), Category("Behavior")> _
    Public Property Value() As Single
        Get
            Return _value
        End Get
        Set(ByVal Value As Single)
            If _value <> Value Then
                _value = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Value"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the hand's width in pixels.
    ''' </summary>
    <Description("Indicates the hand's width in pixels."), Category("Layout")> _
    Public Property Width() As Single
        Get
            Return _width
        End Get
        Set(ByVal Value As Single)
            If _width <> Value Then
                _width = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Width"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the hand's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled.
    ''' </summary>
    <Description("Indicates the hand's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled."), Category("Appearance"), DefaultValue(GetType(HandStyle), "Regular")> _
    Public Property Style() As HandStyle
        Get
            Return _style
        End Get
        Set(ByVal Value As HandStyle)
            If Not [System].Enum.IsDefined(GetType(HandStyle), Value) Then Throw New InvalidEnumArgumentException("style", CInt(Value), GetType(HandStyle))
            If _style <> Value Then
                _style = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Style"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the hand steps from unit to unit or sweeps between them.
    ''' </summary>
    <Description("Indicates whether the hand steps from unit to unit or sweeps between them."), Category("Behavior"), DefaultValue(GetType(HandMotion), "Step")> _
    Public Property Motion() As HandMotion
        Get
            Return _motion
        End Get
        Set(ByVal Value As HandMotion)
            If Not [System].Enum.IsDefined(GetType(HandMotion), Value) Then Throw New InvalidEnumArgumentException("motion", CInt(Value), GetType(HandMotion))
            If _motion <> Value Then
                _motion = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Motion"))
            End If
        End Set
    End Property

    Protected Overrides ReadOnly Property Direction() As Single
        Get
            Return 90 - _value * _degreesPerUnit
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <param name="relativeRadius">The hand's length relative to the clock's radius.</param>
    ''' <param name="width">The hand's width in pixels.</param>
    ''' <param name="relativeTail">The hand's length behind the center relative to the clock's radius.</param>
    ''' <param name="degreesPerUnit">The degrees that one unit of Value turns the hand.</param>
    Public Sub New(ByVal name As [String], ByVal clockRadius As Single, ByVal relativeRadius As Single, ByVal width As Single, ByVal relativeTail As Single, ByVal degreesPerUnit As Single)
        MyBase.New(name, 90, Color.Black, True, relativeRadius, clockRadius, New PaintAttributes(PaintObject.Clock, 1), SmoothMode.AntiAlias, Nothing)
        _width = width
        _relativeTail = relativeTail
        _degreesPerUnit = degreesPerUnit
    End Sub

    Protected Overrides Function CreateBasePath() As GraphicsPath
        If _style = HandStyle.Custom Then Return Nothing
        Dim tail As Single = ClockRadius * _relativeTail
        Dim path As New GraphicsPath
        Select Case _style
            Case HandStyle.Regular
                ' A bar from the tail behind the center to the tip at Radius.
                path.AddRectangle(New RectangleF(-_width / 2, -Radius, _width, Radius + tail))
            Case HandStyle.Pointed
                ' As wide as the bar at the tail, narrowing to a point at the tip.
                path.AddPolygon(New PointF() {New PointF(-_width / 2, tail), New PointF(_width / 2, tail), New PointF(0, -Radius)})
        End Select
        Return path
    End Function

#End Region

End Class
