Imports System

#Region " Enumeration "

Public Enum HandStyle
    Regular
    Pointed
    Custom
End Enum

Public Enum MarkerStyle
    Regular
    Ring
    Triangle
    Custom
End Enum

Public Enum CenterStyle
    Regular
    Star8
    Octagon
    Custom
End Enum

''' <summary>
''' Numeric and Classic take text from the symbol's tables. Custom clears the text and leaves
''' drawing to the CustomSymbolPainting event.
''' </summary>
Public Enum SymbolStyle
    Numeric
    Classic
    Custom
End Enum

Public Enum HandMotion
    [Step]
    Sweep
End Enum

''' <summary>
''' Specifies the rendering quality of analog clock smoothing (antialiasing).
''' </summary>
Public Enum SmoothMode
    ''' <summary>
    ''' Listed in the same order as SmoothingMode, so values 0 to 4 coincide.
    ''' </summary>
    [Default]
    HighSpeed
    HighQuality
    None
    AntiAlias
End Enum


Public Enum PaintObject
    Pen
    Brush
    Clock
End Enum

#End Region

#Region " Flags "

<Flags()> _
Public Enum BorderStyles
    None = 0
    Round = 1
    FixedSingle = 2
    RoundFrame = 4
    ''' <summary>
    ''' Combined values are unions of the single flags. 3 is Round Or FixedSingle (1 + 2), and 6
    ''' is FixedSingle Or RoundFrame (2 + 4).
    ''' </summary>
    RoundFixedSingle = 3
    FixedSingleRoundFrame = 6
End Enum

#End Region
