Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Represents the clock's center point, painted over the hands' pivot. Its size is Radius, the
''' clock's radius x RelativeRadius.
''' </summary>
<DefaultProperty("Style")> _
<DebuggerNonUserCode()> _
Public Class Center
    Inherits PathElement

#Region " Fields "

    Private _style As CenterStyle

#End Region

#Region " Properties "

    ''' <summary>
    ''' Indicates the center point's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled.
    ''' </summary>
    <Description("Indicates the center point's style. If the style is 'Custom', the 'CustomElementRequest' event should be handled."), Category("Appearance"), DefaultValue(GetType(CenterStyle), "Regular")> _
    Public Property Style() As CenterStyle
        Get
            Return _style
        End Get
        Set(ByVal Value As CenterStyle)
            If Not [System].Enum.IsDefined(GetType(CenterStyle), Value) Then Throw New InvalidEnumArgumentException("style", CInt(Value), GetType(CenterStyle))
            If _style <> Value Then
                _style = Value
                OnPropertyChanged(New PropertyChangedEventArgs("Style"))
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    Public Sub New(ByVal clockRadius As Single, ByVal relativeRadius As Single)
        MyBase.New("CenterPoint", 90, Color.Black, True, relativeRadius, clockRadius, New PaintAttributes(PaintObject.Clock, 1), SmoothMode.AntiAlias, Nothing)
    End Sub

    Protected Overrides Function CreateBasePath() As GraphicsPath
        If _style = CenterStyle.Custom Then Return Nothing
        Dim path As New GraphicsPath
        Select Case _style
            Case CenterStyle.Regular
                ' A disc of Radius.
                path.AddEllipse(-Radius, -Radius, 2 * Radius, 2 * Radius)
            Case CenterStyle.Star8, CenterStyle.Octagon
                ' A star has eight tips on Radius and eight notches between them at half of it;
                ' an octagon has its eight corners on Radius.
                Dim star As [Boolean] = (_style = CenterStyle.Star8)
                Dim count As Int32 = If(star, 16, 8)
                Dim points(count - 1) As PointF
                For i As Int32 = 0 To count - 1
                    Dim r As Single = If(star AndAlso i Mod 2 = 1, Radius / 2, Radius)
                    points(i) = Clock.GetPoint(PointF.Empty, i * 2 * Math.PI / count, r)
                Next
                path.AddPolygon(points)
        End Select
        Return path
    End Function

#End Region

End Class
