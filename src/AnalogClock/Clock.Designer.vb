<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Clock
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                UpdateTimer.Enabled = False
                _hourHand.Dispose()
                _minuteHand.Dispose()
                _secondHand.Dispose()
                _centerPoint.Dispose()
                For Each marker In _smallMarkers
                    RemoveHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
                    RemoveHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
                    RemoveHandler marker.ElementPainting, AddressOf SmallMarkers_ElementPainting
                    RemoveHandler marker.ElementPainted, AddressOf SmallMarkers_ElementPainted
                    marker.Dispose()
                Next
                For Each marker In _bigMarkers
                    RemoveHandler marker.PropertyChanged, AddressOf Element_PropertyChanged
                    RemoveHandler marker.CustomElementRequest, AddressOf Elements_CustomElementRequest
                    RemoveHandler marker.ElementPainting, AddressOf BigMarkers_ElementPainting
                    RemoveHandler marker.ElementPainted, AddressOf BigMarkers_ElementPainted
                    marker.Dispose()
                Next
                For Each symbol In _symbols
                    RemoveHandler symbol.PropertyChanged, AddressOf Element_PropertyChanged
                    RemoveHandler symbol.CustomSymbolPainting, AddressOf Symbols_ElementCustomPainting
                    RemoveHandler symbol.ElementPainting, AddressOf Symbols_ElementPainting
                    RemoveHandler symbol.ElementPainted, AddressOf Symbols_ElementPainted
                    symbol.Dispose()
                Next
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblTime = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Enabled = True
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Location = New System.Drawing.Point(58, 98)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(39, 13)
        Me.lblTime.TabIndex = 0
        Me.lblTime.Text = "Label1"
        '
        'Clock
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.AnalogClock.My.Resources.Resources.glossybutton
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.lblTime)
        Me.DoubleBuffered = True
        Me.Name = "Clock"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents UpdateTimer As System.Windows.Forms.Timer
    Friend WithEvents lblTime As System.Windows.Forms.Label

End Class
