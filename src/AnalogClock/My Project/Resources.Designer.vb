Imports System.Resources

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the project's resources in Resources.resx.
    ''' </summary>
    <HideModuleName()> _
    Friend Module Resources

        Private _resourceManager As ResourceManager

        ''' <summary>
        ''' The resource manager of the project's resources, created on first use.
        ''' </summary>
        Friend ReadOnly Property ResourceManager() As ResourceManager
            Get
                If _resourceManager Is Nothing Then _resourceManager = New ResourceManager("AnalogClock.Resources", GetType(Resources).Assembly)
                Return _resourceManager
            End Get
        End Property

        ''' <summary>
        ''' The clock's background image.
        ''' </summary>
        Friend ReadOnly Property glossybutton() As Bitmap
            Get
                Return DirectCast(ResourceManager.GetObject("glossybutton"), Bitmap)
            End Get
        End Property

    End Module

End Namespace
