Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Represents a marker on the clock's dial, such as the tick of a minute or an hour. Its outer
''' end lies on Radius, and it reaches RelativeLength x the clock's radius toward the center.
''' </summary>
<DefaultProperty("Style")> _
<DebuggerNonUserCode()> _
Public Class Marker
    Inherits PathElement

#Region " Fields "

    Private _style As MarkerStyle
    Private _width As Single
    Private _relativeLength As Single

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates the marker's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled.
    ''' </summary>
    <Description("Indicates the marker's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled."), Category("Appearance"), DefaultValue(GetType(MarkerStyle), "Regular")> _
    Public Property Style() As MarkerStyle
        Get
            Return _style
        End Get
        Set(ByVal Value As MarkerStyle)
            If Not [System].Enum.IsDefined(GetType(MarkerStyle), Value) Then Throw New InvalidEnumArgumentException("style", CInt(Value), GetType(MarkerStyle))
            If _style <> Value Then
                _style = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Style"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the width in pixels of a regular marker's tick.
    ''' </summary>
    <Description("Indicates the width in pixels of a regular marker's tick."), Category("Layout")> _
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
    ''' Indicates the marker's length relative to the clock's radius.
    ''' </summary>
    <Description("Indicates the marker's length relative to the clock's radius."), Category("Layout")> _
    Public Property RelativeLength() As Single
        Get
            Return _relativeLength
        End Get
        Set(ByVal Value As Single)
            If _relativeLength <> Value Then
                _relativeLength = Value
                OnPropertyChanged(New PropertyChangedEventArgs("RelativeLength"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' A ring is outlined; the other styles are filled.
    ''' </summary>
    Protected Overrides ReadOnly Property Outlined() As [Boolean]
        Get
            Return _style = MarkerStyle.Ring
        End Get
    End Property

#End Region

#Region " Methods "

    Public Sub New(ByVal name As [String], ByVal clockRadius As Single, ByVal relativeRadius As Single, ByVal angle As Single, ByVal color As Color, ByVal width As Single, ByVal relativeLength As Single, Optional ByVal visible As [Boolean] = True)
        Me.New(name, angle, color, MarkerStyle.Regular, visible, clockRadius, relativeRadius, relativeLength, width, New PaintAttributes(PaintObject.Clock, 1), SmoothMode.AntiAlias, Nothing)
    End Sub

    Public Sub New(ByVal name As [String], ByVal angle As Single, ByVal color As Color, ByVal style As MarkerStyle, ByVal visible As [Boolean], ByVal clockRadius As Single, ByVal relativeRadius As Single, ByVal relativeLength As Single, ByVal width As Single, ByVal paintAttributes As PaintAttributes, ByVal smoothMode As SmoothMode, ByVal tag As [Object])
        MyBase.New(name, angle, color, visible, relativeRadius, clockRadius, paintAttributes, smoothMode, tag)
        _style = style
        _relativeLength = relativeLength
        _width = width
    End Sub

    Protected Overrides Function CreateBasePath() As GraphicsPath
        If _style = MarkerStyle.Custom Then Return Nothing
        Dim length As Single = ClockRadius * _relativeLength
        Dim path As New GraphicsPath
        Select Case _style
            Case MarkerStyle.Regular
                ' A tick along the radius.
                path.AddRectangle(New RectangleF(-_width / 2, -Radius, _width, length))
            Case MarkerStyle.Ring
                ' A small circle as wide as the marker is long.
                path.AddEllipse(-length / 2, -Radius, length, length)
            Case MarkerStyle.Triangle
                ' Its base on Radius, its point toward the center.
                path.AddPolygon(New PointF() {New PointF(-length / 2, -Radius), New PointF(length / 2, -Radius), New PointF(0, length - Radius)})
        End Select
        Return path
    End Function

#End Region

End Class
