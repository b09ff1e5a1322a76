' Symbol paints one label at a position around the clock face. When Upright is set, it draws the
' label at a point on the circle; otherwise it rotates the drawing so the label runs along the
' element's angle. The label text comes from one of two twelve-entry tables, picked by the fixed
' index and the style. Custom style clears the text and hands painting to the CustomSymbolPainting
' event. Setters raise a change notification only when the new value differs. SymbolConverter
' turns a Symbol into an InstanceDescriptor built on the fourteen-argument constructor, so a
' designer can serialize it as a constructor call, or into a short display string.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Represents a symbol to be displayed on the clock. The symbol may be painted 
''' vertically or horizontally.
''' </summary>
<DefaultProperty("Text")> _
<DebuggerNonUserCode()> _
<TypeConverter(GetType(SymbolConverter))> _
Public Class Symbol
    Inherits Element

#Region " Fields "

    Private _text As [String]
    Private _font As Font
    Private _offset As Point
    Private _upRight As [Boolean]
    Private _style As SymbolStyle
    ''' <summary>
    ''' Index into the Numerics and Classics tables, fixed at construction. It must be 0 to 11
    ''' whenever the short constructor or the Style setter looks up a table, or the lookup throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private ReadOnly _index As Int32
    Private _rendering As System.Drawing.Text.TextRenderingHint
    ''' <summary>
    ''' Slot 0 holds the twelve label and slot n holds n for 1 to 11, so both tables share one
    ''' index.
    ''' </summary>
    Private Shared ReadOnly Numerics() As String = {"12", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11"}

    ''' <summary>
    ''' Parallel to Numerics, slot for slot, so switching style at index 4 turns "4" into "IV".
    ''' </summary>
    Private Shared ReadOnly Classics() As String = {"XII", "I", "II", "III", "IV", "V", "VI", "VII", "VIII", "IX", "X", "XI"}

    Private _disposedValue As Boolean    ' To detect redundant calls

#End Region

#Region " Events "

    ''' <summary>
    ''' Occurs when the symbol is painted and the <see cref="Style"/> is set to <see cref="SymbolStyle.Custom"/>. 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Event CustomSymbolPainting As System.Windows.Forms.PaintEventHandler

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates the element's text.
    ''' </summary>
    <Description("Indicates the element's text."), Category("Appearance")> _
    <DefaultValue("")> _
    Public Property Text() As [String]
        Get
            Return _text
        End Get
        Set(ByVal Value As [String])
            ' Equals is called on the current text, so the setter needs a non-Nothing current
            ' value.
            If Not _text.Equals(Value) Then
                _text = Value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Text"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's Font.
    ''' </summary>
    <Description("Indicates the element's Font."), Category("Appearance")> _
    <DefaultValue(GetType(Font), "Engravers MT, 9.75pt, style=Bold")> _
    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            ' Comparison is by Font value equality, so assigning an equal font does nothing.
            If Value Is Nothing Then Throw New ArgumentNullException("font")
            If Not _font.Equals(Value) Then
                If Not _font Is Value Then _font.Dispose()
                ' A clone is stored, so the caller keeps ownership of the font it passed. This
                ' symbol owns its copy and releases it in Dispose.
                _font = DirectCast(Value.Clone(), Font)
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Font"))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Indicates the element's offset.
    ''' </summary>
    ''' <value></value>
    <Description("Indicates the element's offset from the clock's center point (assuming the clock's center at {0, 0})."), DefaultValue(GetType(Point), "0,0"), Category("Layout")> _
    Public Property Offset() As Point
        Get
            Return _offset
        End Get
        Set(ByVal Value As Point)
            ' The offset shifts the pivot before the angle and radius placement in Paint, so it
            ' moves the whole label rather than its distance along the angle.
            If Not _offset.Equals(Value) Then
                _offset = Value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Offset"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the element is printed in vertical position.
    ''' </summary>
    <Description("Indicates whether the element is printed in vertical position."), Category("Appearance")> _
    <DefaultValue(True)> _
    Public Property Upright() As [Boolean]
        Get
            Return _upRight
        End Get
        Set(ByVal Value As [Boolean])
            If Not _upRight.Equals(Value) Then
                _upRight = Value
                ' The notification name is "UpRight", which differs in case from the property
                ' name, so listeners that match names exactly must use this spelling.
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("UpRight"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's style. If the style is 'Custom', than the 'CustomSymbolPainting' event should be handled.
    ''' </summary>
    <DefaultValue(GetType(SymbolStyle), "Numeric")> _
    <Description("Indicates the element's style. If the style is 'Custom', than the 'CustomSymbolPainting' event should be handled.")> _
    <Category("Appearance")> _
    Public Property Style() As SymbolStyle
        Get
            Return _style
        End Get
        Set(ByVal Value As SymbolStyle)
            ' IsDefined rejects values outside the enum. For example, CType(7, SymbolStyle) throws
            ' before any state changes.
            If Not [System].Enum.IsDefined(GetType(SymbolStyle), Value) Then Throw New InvalidEnumArgumentException("style", CInt(Value), GetType(SymbolStyle))
            If _style <> Value Then
                _style = Value
                ' A style change overwrites Text from the tables, or empties it for Custom, and
                ' raises only "Style", not "Text". Setting the current style again leaves a
                ' hand-edited text untouched.
                If _style = SymbolStyle.Numeric Then
                    _text = Numerics(_index)
                ElseIf _style = SymbolStyle.Classic Then
                    _text = Classics(_index)
                Else
                    _text = String.Empty
                End If

                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Style"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates the element's rendering mode.
    ''' </summary>
    <DefaultValue(GetType(System.Drawing.Text.TextRenderingHint), "SystemDefault"), Category("Appearance"), Description("Indicates the element's rendering mode.")> _
    Public Property Rendering() As TextRenderingHint
        Get
            Return _rendering
        End Get
        Set(ByVal Value As TextRenderingHint)
            If Not [System].Enum.IsDefined(GetType(TextRenderingHint), Value) Then Throw New InvalidEnumArgumentException("rendering", CInt(Value), GetType(TextRenderingHint))
            If _rendering <> Value Then
                _rendering = Value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Rendering"))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid but still read by SymbolConverter, since the index is a
    ''' constructor argument.
    ''' </summary>
    <Browsable(False)> _
    Protected Friend ReadOnly Property Index() As Int32
        Get
            Return _index
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Numerics(index) is evaluated before the base constructor runs, so an index outside 0 to 11
    ''' throws here. The color is black and the tag is Nothing.
    ''' </summary>
    Public Sub New(ByVal name As [String], ByVal clockRadius As Single, ByVal relativeRadius As Single, ByVal angle As Single, ByVal index As Int32, ByVal offset As Point)
        ' Defaults are text from Numerics(index), the default font, visible and upright, Numeric
        ' style, and system default rendering.
        Me.New(name, angle, Numerics(index), Nothing, Color.Black, offset, index, True, True, SymbolStyle.Numeric, clockRadius, relativeRadius, TextRenderingHint.SystemDefault, Nothing)
    End Sub

    ''' <summary>
    ''' The parameter order must stay identical to the type array in SymbolConverter.ConvertTo.
    ''' Otherwise GetConstructor returns Nothing and designer serialization falls back to the base
    ''' converter.
    ''' </summary>
    Public Sub New(ByVal name As [String], ByVal angle As Single, ByVal text As [String], ByVal font As Font, ByVal col As Color, ByVal offset As Point, ByVal index As Int32, ByVal visible As [Boolean], ByVal upright As [Boolean], ByVal style As SymbolStyle, ByVal clockRadius As Single, ByVal relativeRadius As Single, ByVal rendering As TextRenderingHint, ByVal tag As [Object])
        MyBase.New(name, angle, col, visible, relativeRadius, clockRadius, tag)

        _text = text
        ' Nothing selects the same Engravers MT 9.75pt bold font named by the Font property's
        ' DefaultValue.
        If font IsNot Nothing Then
            _font = DirectCast(font.Clone(), Font)
        Else
            _font = New Font("Engravers MT", 9.75F, FontStyle.Bold)
        End If
        _offset = offset
        _index = index
        _upRight = upright
        _style = style
        _rendering = rendering
    End Sub

    Friend Overrides Sub Paint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            ' A hidden symbol skips drawing and raises neither the painting nor the painted event.
            If Visible Then
                If Style <> SymbolStyle.Custom Then
                    ' A fresh wrapper around the same Graphics lets OnElementPainting handlers
                    ' supply a Brush. When none is set, a SolidBrush in the element's Color is
                    ' created and disposed around each DrawString.
                    Dim paintEventArgs As PaintEventArgs = New PaintEventArgs(e.Graphics, e.ClipRectangle)
                    OnElementPainting(paintEventArgs)

                    ' The hint is set before MeasureString, so the measured size matches how the
                    ' text will render.
                    paintEventArgs.Graphics.TextRenderingHint = _rendering
                    If Upright Then
                        ' Vertical print
                        Dim textSize As SizeF = paintEventArgs.Graphics.MeasureString(_text, _font)
                        ' Angle is converted from degrees to radians, and the point lies Radius
                        ' away from the offset pivot. The text is centered on it by subtracting
                        ' half the measured size: a 20 x 14 string at (100, 30) is drawn from (90,
                        ' 23).
                        Dim p As PointF = Clock.GetPoint(New PointF(PivotalPoint.X + _offset.X, PivotalPoint.Y + _offset.Y), Angle * Math.PI / 180, Radius)

                        If paintEventArgs.Brush Is Nothing Then
                            Dim sb As New SolidBrush(Me.Color)

                            paintEventArgs.Graphics.DrawString(_text, _font, sb, p.X - textSize.Width / 2, p.Y - textSize.Height / 2)
                            sb.Dispose()
                        Else
                            paintEventArgs.Graphics.DrawString(_text, _font, paintEventArgs.Brush, p.X - textSize.Width / 2, p.Y - textSize.Height / 2)
                        End If

                    Else

                        ' Horizontal print
                        Dim mx As New Matrix
                        ' Any transform already on the Graphics is discarded here and again after
                        ' drawing, so the rotation below starts from identity.
                        paintEventArgs.Graphics.ResetTransform()

                        Dim p As PointF = New PointF(PivotalPoint.X + _offset.X, PivotalPoint.Y + _offset.Y)
                        Dim textSize As SizeF = paintEventArgs.Graphics.MeasureString(_text, _font)

                        mx.Reset()
                        ' Rotating about the offset pivot by 90 - Angle degrees makes "up" point
                        ' along the element's angle. For example, Angle 90 gives no rotation, and
                        ' the text is drawn directly above the pivot at distance Radius.
                        mx.RotateAt(90 - Angle, p)
                        paintEventArgs.Graphics.Transform = mx

                        If paintEventArgs.Brush Is Nothing Then
                            Dim sb As New SolidBrush(Me.Color)

                            ' Subtracting Radius from Y moves the text outward along the rotated
                            ' up direction, centered horizontally on the pivot.
                            paintEventArgs.Graphics.DrawString(_text, _font, sb, p.X - textSize.Width / 2, p.Y - textSize.Height / 2 - Radius)
                            sb.Dispose()
                        Else
                            paintEventArgs.Graphics.DrawString(_text, _font, paintEventArgs.Brush, p.X - textSize.Width / 2, p.Y - textSize.Height / 2 - Radius)
                        End If

                        mx.Dispose()

                        paintEventArgs.Graphics.ResetTransform()
                    End If

                    ' Only the wrapper is disposed; e and its Graphics still belong to the caller.
                    paintEventArgs.Dispose()
                Else
                    ' For Custom style, the current hint is saved, _rendering is applied for the
                    ' handler, and the hint is then restored, so the handler draws with this
                    ' symbol's rendering mode without leaking it.
                    Dim sm As TextRenderingHint = e.Graphics.TextRenderingHint
                    e.Graphics.TextRenderingHint = _rendering
                    OnCustomSymbolPainting(e)
                    e.Graphics.TextRenderingHint = sm
                End If

                ' Raised after both built-in and custom drawing, with the caller's original
                ' arguments.
                OnElementPainted(e)
            End If

        Catch exc As Exception
            ' A bare Throw rethrows with the original stack trace, so callers see the exception
            ' exactly as raised inside Paint.
            Throw
        End Try
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The font is disposed at most once and only on explicit disposal. The flag is set either
        ' way, and the base always runs.
        If Not Me._disposedValue Then
            If disposing Then
                _font.Dispose()
            End If
        End If
        Me._disposedValue = True
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Triggers the <see cref="CustomSymbolPainting"/> event.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnCustomSymbolPainting(ByVal e As System.Windows.Forms.PaintEventArgs)
        RaiseEvent CustomSymbolPainting(Me, e)
    End Sub


#End Region

End Class
#Region " SymbolConverter Class "

''' <summary>
''' Symbol type converter.
''' </summary>
<DebuggerNonUserCode()> _
Public Class SymbolConverter
    Inherits ExpandableObjectConverter
    Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        ' Advertising InstanceDescriptor is what lets the designer write a constructor call
        ' instead of property assignments.
        If destinationType Is GetType(InstanceDescriptor) OrElse MyBase.CanConvertTo(context, destinationType) Then Return True
        Return False
    End Function
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As [Object], ByVal destinationType As Type) As [Object]
        If destinationType Is Nothing Then Throw New ArgumentNullException("destinationType")
        ' The exact type check means a subclass of Symbol is handed to the base converter.
        If value.GetType Is GetType(Symbol) Then
            Dim s As Symbol = DirectCast(value, Symbol)
            If (destinationType Is GetType(InstanceDescriptor)) Then
                Dim ci As ConstructorInfo, id As InstanceDescriptor = Nothing
                ' Creates the instance descriptor and returns it
                ci = GetType(Symbol).GetConstructor(New Type() {GetType([String]), GetType(Single), GetType([String]), GetType(Font), GetType(Color), GetType(Point), GetType(Int32), GetType([Boolean]), GetType([Boolean]), GetType(SymbolStyle), GetType(Single), GetType(Single), GetType(TextRenderingHint), GetType([Object])})
                ' The arguments follow the constructor's order. The final True marks the
                ' descriptor complete, so no further property sets are emitted.
                If Not ci Is Nothing Then id = New InstanceDescriptor(ci, New [Object]() {s.Name, s.Angle, s.Text, s.Font, s.Color, s.Offset, s.Index, s.Visible, s.Upright, s.Style, s.ClockRadius, s.RelativeRadius, s.Rendering, s.Tag}, True)
                If Not id Is Nothing Then Return id
            End If
            ' For example, a symbol with text "IV" displays as "Symbol: {IV}".
            If destinationType Is GetType([String]) Then Return "Symbol: {" & s.Text & "}"
        End If
        ' Other destinations and non-Symbol values get ExpandableObjectConverter behavior.
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class

#End Region
