Imports System.ComponentModel

''' <summary>
''' Base of every element that the clock paints: the hands, the markers, the center point and
''' the symbols. It holds the element's place on the dial and its color, and raises its events.
''' </summary>
<DebuggerNonUserCode()> _
Public MustInherit Class Element
    Implements INotifyPropertyChanged, IDisposable

#Region " PaintEventArgs Class "

    ''' <summary>
    ''' Paint arguments of the ElementPainting event. A handler that sets <see cref="Brush"/> has
    ''' the element painted with that brush instead of its <see cref="Color"/>.
    ''' </summary>
    Public Class PaintEventArgs
        Inherits System.Windows.Forms.PaintEventArgs

        Private _brush As Brush

        Public Sub New(ByVal graphics As Graphics, ByVal clipRect As Rectangle)
            MyBase.New(graphics, clipRect)
        End Sub

        ''' <summary>
        ''' Indicates the brush to paint the element with. Nothing paints it in its color. The
        ''' brush stays its owner's, who disposes it.
        ''' </summary>
        Public Property Brush() As Brush
            Get
                Return _brush
            End Get
            Set(ByVal Value As Brush)
                _brush = Value
            End Set
        End Property

    End Class

#End Region

#Region " Fields "

    Private _name As [String]
    Private _angle As Single
    Private _color As Color
    Private _visible As [Boolean]
    Private _relativeRadius As Single
    Private _clockRadius As Single
    Private _tag As [Object]

#End Region

#Region " Events "

    <Description("Occurs when a property of the element changed."), Category("Property Changed")> _
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    <Description("Occurs when the element needs repainting."), Category("Appearance")> _
    Public Event ElementPainting As EventHandler(Of PaintEventArgs)
    <Description("Occurs when the element had been painted."), Category("Appearance")> _
    Public Event ElementPainted As System.Windows.Forms.PaintEventHandler

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates the element's name.
    ''' </summary>
    <Description("Indicates the element's name."), Category("Design")> _
    Public Property Name() As [String]
        Get
            Return _name
        End Get
        Set(ByVal Value As [String])
            If _name <> Value Then
                _name = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Name"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's angle in degrees: 90 is twelve o'clock, and it decreases
    ''' clockwise, as in <see cref="Clock.GetPoint"/>.
    ''' </summary>
    <Description("Indicates the element's angle in degrees (90 at twelve o'clock, decreasing clockwise)."), Category("Layout")> _
    Public Property Angle() As Single
        Get
            Return _angle
        End Get
        Set(ByVal Value As Single)
            If _angle <> Value Then
                _angle = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Angle"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's color.
    ''' </summary>
    <Description("Indicates the element's color."), Category("Appearance"), DefaultValue(GetType(Color), "Black")> _
    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            If _color <> Value Then
                _color = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Color"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the element is painted.
    ''' </summary>
    <Description("Indicates whether the element is painted."), Category("Appearance"), DefaultValue(True)> _
    Public Property Visible() As [Boolean]
        Get
            Return _visible
        End Get
        Set(ByVal Value As [Boolean])
            If _visible <> Value Then
                _visible = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Visible"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's distance from the clock's center relative to the clock's radius.
    ''' </summary>
    <Description("Indicates the element's distance from the clock's center, relative to the clock's radius."), Category("Layout")> _
    Public Property RelativeRadius() As Single
        Get
            Return _relativeRadius
        End Get
        Set(ByVal Value As Single)
            If _relativeRadius <> Value Then
                _relativeRadius = Value
                OnPropertyChanged(New PropertyChangedEventArgs("RelativeRadius"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the radius of the clock that holds the element. The clock sets it when it is
    ''' resized.
    ''' </summary>
    <Browsable(False)> _
    Public Property ClockRadius() As Single
        Get
            Return _clockRadius
        End Get
        Set(ByVal Value As Single)
            If _clockRadius <> Value Then
                _clockRadius = Value
                OnPropertyChanged(New PropertyChangedEventArgs("ClockRadius"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the data that the user keeps with the element.
    ''' </summary>
    <Description("Indicates the data that the user keeps with the element."), Category("Data"), DefaultValue(GetType([Object]), Nothing)> _
    Public Property Tag() As [Object]
        Get
            Return _tag
        End Get
        Set(ByVal Value As [Object])
            If Not [Object].Equals(_tag, Value) Then
                _tag = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Tag"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The element's distance from the clock's center: ClockRadius x RelativeRadius.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Radius() As Single
        Get
            Return _clockRadius * _relativeRadius
        End Get
    End Property

    ''' <summary>
    ''' The clock's center, around which the element is placed. The clock's rectangle starts at
    ''' 0,0, so the center is (ClockRadius, ClockRadius).
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property PivotalPoint() As PointF
        Get
            Return New PointF(_clockRadius, _clockRadius)
        End Get
    End Property

#End Region

#Region " Methods "

    Protected Sub New(ByVal name As [String], ByVal angle As Single, ByVal color As Color, ByVal visible As [Boolean], ByVal relativeRadius As Single, ByVal clockRadius As Single, ByVal tag As [Object])
        _name = name
        _angle = angle
        _color = color
        _visible = visible
        _relativeRadius = relativeRadius
        _clockRadius = clockRadius
        _tag = tag
    End Sub

    ''' <summary>
    ''' Paints the element on the clock's graphics.
    ''' </summary>
    Friend MustOverride Sub Paint(ByVal e As System.Windows.Forms.PaintEventArgs)

    ''' <summary>
    ''' Triggers the <see cref="PropertyChanged"/> event.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Triggers the <see cref="ElementPainting"/> event.
    ''' </summary>
    Protected Overridable Sub OnElementPainting(ByVal e As PaintEventArgs)
        RaiseEvent ElementPainting(Me, e)
    End Sub

    ''' <summary>
    ''' Triggers the <see cref="ElementPainted"/> event.
    ''' </summary>
    Protected Overridable Sub OnElementPainted(ByVal e As System.Windows.Forms.PaintEventArgs)
        RaiseEvent ElementPainted(Me, e)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The base element holds nothing to free; derived elements free their own resources.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

#End Region

End Class
