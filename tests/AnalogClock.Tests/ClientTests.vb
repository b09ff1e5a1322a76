Imports AnalogClock

Public Class ClientTests

    <Fact>
    Public Sub Form1HoldsTheDesignersClock()
        Using form As New AnlogClockClient.Form1()
            ' Single throws unless exactly one Clock sits directly in the form's controls.
            Dim clock As Clock = form.Controls.OfType(Of Clock)().Single()
            ' Only entries that are not Nothing count, so slots left Nothing in the marker and
            ' symbol arrays don't change these totals.
            Assert.Equal(12, clock.BigMarkers.Count(Function(m) m IsNot Nothing))
            Assert.Equal(60, clock.SmallMarkers.Count(Function(m) m IsNot Nothing))
            Assert.Equal(12, clock.Symbols.Count(Function(s) s IsNot Nothing))
            Assert.NotNull(clock.BackgroundImage)
        End Using
    End Sub

End Class
