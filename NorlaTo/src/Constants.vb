Option Explicit On

''' <summary>
''' Angle conversion factor under the name the worm and formula files use.
''' </summary>
Public Module Constantes
    Public Const DegToRad As Double = Math.PI / 180
End Module

''' <summary>
''' The other names the drawing and component files use for pi/180 and 2 pi.
''' </summary>
Public Module Constants
    Public Const PI180 As Double = Math.PI / 180
    Public Const RadPerDegree As Double = Math.PI / 180
    Public Const Deg As Double = Math.PI / 180
    Public Const dblToRadians As Double = Math.PI / 180
    Public Const DEG2RAD As Double = Math.PI / 180
    Public Const toRD As Double = Math.PI / 180
    Public Const ConvertDegreesToRadians As Double = Math.PI / 180
    Public Const TwoPi As Double = 2 * Math.PI
End Module

Namespace Tools
    Public Module Conversions
        Public Const Degree As Double = Math.PI / 180
    End Module
End Namespace
