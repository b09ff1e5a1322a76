Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Base of the elements that are painted from a shape: the hands, the markers and the center
''' point. UpdateBasePath builds the shape around the clock's center at (0, 0), pointing to twelve
''' o'clock (negative Y), and Paint turns it to the element's angle around the pivotal point.
''' </summary>
<DebuggerNonUserCode()> _
Public MustInherit Class PathElement
    Inherits Element

#Region " Fields "

    Private _paintAttributes As PaintAttributes
    Private _smoothMode As SmoothMode
    Private _basePath As GraphicsPath

#End Region

#Region " Events "

    ''' <summary>
    ''' Occurs when the element's style is Custom and its shape is built. The handler hands the
    ''' shape back in <see cref="CustomElementEventArgs.Path"/>.
    ''' </summary>
    <Description("Occurs when a custom element's GraphicsPath object is required."), Category("Elements")> _
    Public Event CustomElementRequest As EventHandler(Of CustomElementEventArgs)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates whether the element's outline is drawn, its shape filled, or both as its style
    ''' paints them by default.
    ''' </summary>
    <Description("Indicates whether the element's outline is drawn (Pen), its shape filled (Brush) or painted as its style does by default (Clock)."), Category("Appearance")> _
    Public Property PaintAttributes() As PaintAttributes
        Get
            Return _paintAttributes
        End Get
        Set(ByVal Value As PaintAttributes)
            If Not _paintAttributes.Equals(Value) Then
                _paintAttributes = Value
                OnPropertyChanged(New PropertyChangedEventArgs("PaintAttributes"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's smoothing (antialiasing) while it is painted.
    ''' </summary>
    <Description("Indicates the element's smoothing (antialiasing) while it is painted."), Category("Appearance"), DefaultValue(GetType(SmoothMode), "AntiAlias")> _
    Public Property SmoothMode() As SmoothMode
        Get
            Return _smoothMode
        End Get
        Set(ByVal Value As SmoothMode)
            If Not [System].Enum.IsDefined(GetType(SmoothMode), Value) Then Throw New InvalidEnumArgumentException("smoothMode", CInt(Value), GetType(SmoothMode))
            If _smoothMode <> Value Then
                _smoothMode = Value
                OnPropertyChanged(New PropertyChangedEventArgs("SmoothMode"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The direction, in degrees, to which the shape is turned when painted. It is the element's
    ''' angle unless a derived element, such as a hand, points elsewhere.
    ''' </summary>
    Protected Overridable ReadOnly Property Direction() As Single
        Get
            Return Angle
        End Get
    End Property

    ''' <summary>
    ''' Indicates whether the Clock paint object draws the shape's outline instead of filling it.
    ''' </summary>
    Protected Overridable ReadOnly Property Outlined() As [Boolean]
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Methods "

    Protected Sub New(ByVal name As [String], ByVal angle As Single, ByVal color As Color, ByVal visible As [Boolean], ByVal relativeRadius As Single, ByVal clockRadius As Single, ByVal paintAttributes As PaintAttributes, ByVal smoothMode As SmoothMode, ByVal tag As [Object])
        MyBase.New(name, angle, color, visible, relativeRadius, clockRadius, tag)
        _paintAttributes = paintAttributes
        _smoothMode = smoothMode
    End Sub

    ''' <summary>
    ''' Builds the shape for the element's style and size. A Custom style raises
    ''' <see cref="CustomElementRequest"/> and keeps a copy of the path that its handler hands
    ''' back; without one the element paints nothing.
    ''' </summary>
    Public Sub UpdateBasePath()
        Dim path As GraphicsPath = CreateBasePath()
        If path Is Nothing Then
            Dim args As New CustomElementEventArgs
            OnCustomElementRequest(args)
            ' The handler keeps its own path, as a symbol's caller keeps its font.
            If args.Path IsNot Nothing Then path = DirectCast(args.Path.Clone(), GraphicsPath)
        End If
        If _basePath IsNot Nothing Then _basePath.Dispose()
        _basePath = path
    End Sub

    ''' <summary>
    ''' Returns the shape of the element's style, or Nothing for the Custom style.
    ''' </summary>
    Protected MustOverride Function CreateBasePath() As GraphicsPath

    Friend Overrides Sub Paint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Visible Then
            ' This wrapper shares e.Graphics. A Brush set on it during OnElementPainting
            ' replaces the element color for this draw.
            Dim paintEventArgs As New PaintEventArgs(e.Graphics, e.ClipRectangle)
            OnElementPainting(paintEventArgs)

            If _basePath IsNot Nothing Then
                Dim g As Graphics = paintEventArgs.Graphics
                Dim state As GraphicsState = g.Save()
                g.SmoothingMode = CType(_smoothMode, SmoothingMode)
                g.TranslateTransform(PivotalPoint.X, PivotalPoint.Y)
                ' The shape points to twelve o'clock, the angle 90, and the angles decrease
                ' clockwise, so the direction 0 (three o'clock) turns it a quarter clockwise.
                g.RotateTransform(90 - Direction)

                Dim brush As Brush = paintEventArgs.Brush
                If brush Is Nothing Then brush = New SolidBrush(Me.Color)
                If _paintAttributes.PaintObject = PaintObject.Pen OrElse (_paintAttributes.PaintObject = PaintObject.Clock AndAlso Outlined) Then
                    Dim pen As New Pen(brush, _paintAttributes.Width)
                    g.DrawPath(pen, _basePath)
                    pen.Dispose()
                Else
                    g.FillPath(brush, _basePath)
                End If
                ' Only the brush created here is disposed.
                If paintEventArgs.Brush Is Nothing Then brush.Dispose()
                g.Restore(state)
            End If

            paintEventArgs.Dispose()
            OnElementPainted(e)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the shape when a property that it is built from changes.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "Style", "Width", "RelativeLength", "RelativeRadius", "ClockRadius"
                UpdateBasePath()
        End Select
        MyBase.OnPropertyChanged(e)
    End Sub

    ''' <summary>
    ''' Triggers the <see cref="CustomElementRequest"/> event.
    ''' </summary>
    Protected Overridable Sub OnCustomElementRequest(ByVal e As CustomElementEventArgs)
        RaiseEvent CustomElementRequest(Me, e)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _basePath IsNot Nothing Then
            _basePath.Dispose()
            _basePath = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class

#Region " CustomElementEventArgs Class "

''' <summary>
''' Arguments of the CustomElementRequest event: the handler hands back the element's shape.
''' </summary>
Public Class CustomElementEventArgs
    Inherits EventArgs

    Private _path As GraphicsPath

    ''' <summary>
    ''' Indicates the shape to paint, built as the element builds its own: around the clock's
    ''' center at (0, 0) and pointing to twelve o'clock (negative Y). The element paints a copy.
    ''' </summary>
    Public Property Path() As GraphicsPath
        Get
            Return _path
        End Get
        Set(ByVal Value As GraphicsPath)
            _path = Value
        End Set
    End Property

End Class

#End Region

#Region " PaintAttributes Structure "

''' <summary>
''' Indicates how an element is painted: Pen draws its outline with a pen of Width, Brush fills
''' it, and Clock paints it as its style does by default (filled; a ring outlined with a pen of
''' Width).
''' </summary>
Public Structure PaintAttributes

    Private ReadOnly _paintObject As PaintObject
    Private ReadOnly _width As Single

    Public Sub New(ByVal paintObject As PaintObject, ByVal width As Single)
        _paintObject = paintObject
        _width = width
    End Sub

    ''' <summary>
    ''' Indicates whether the element's outline is drawn or its shape filled.
    ''' </summary>
    Public ReadOnly Property PaintObject() As PaintObject
        Get
            Return _paintObject
        End Get
    End Property

    ''' <summary>
    ''' Indicates the width of the pen that draws an outline.
    ''' </summary>
    Public ReadOnly Property Width() As Single
        Get
            Return _width
        End Get
    End Property

End Structure

#End Region
