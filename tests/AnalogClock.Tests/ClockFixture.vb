Imports System.Threading

' Tests make and show forms one at a time: Windows Forms keeps them to one thread.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: a 200 x 200 clock on a shown form, so that Load has filled its arrays,
''' stopped at 12:00:00 with all hands up, on its blank white background image.
''' </summary>
Public MustInherit Class ClockFixture
    Implements IDisposable

    Protected ReadOnly Form As New Form
    Protected ReadOnly Clock As New AnalogClock.Clock

    Protected Sub New()
        Clock.Size = New Size(200, 200)
        Form.Controls.Add(Clock)
        Form.Show()
        Clock.Running = False
        Clock.UpdateTime(New Date(2026, 1, 1, 12, 0, 0))
    End Sub

    ''' <summary>
    ''' Paints the clock as its window does, into a new bitmap.
    ''' </summary>
    Protected Function Render() As Bitmap
        Dim bitmap As New Bitmap(Clock.Width, Clock.Height)
        Clock.DrawToBitmap(bitmap, New Rectangle(Point.Empty, Clock.Size))
        Return bitmap
    End Function

    Protected Shared Function IsDark(ByVal bitmap As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return bitmap.GetPixel(x, y).GetBrightness() < 0.75
    End Function

    Protected Shared Function IsRed(ByVal bitmap As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim pixel As Color = bitmap.GetPixel(x, y)
        Return pixel.R > 200 AndAlso pixel.G < 60 AndAlso pixel.B < 60
    End Function

    ''' <summary>
    ''' Runs the form's messages, and so the clock's timer, for the given time.
    ''' </summary>
    Protected Shared Sub Pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

End Class
