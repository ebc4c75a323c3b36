Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Categories according to ControlPanel Tab List in ZenleLixPipe
''' </summary>
''' <remarks></remarks>
Public Enum eComponentCategories
    ''' <summary>
    ''' Descriptions are the display names; values follow declared order from zero, so inserting
    ''' members shifts later ones.
    ''' </summary>
    <Description("Pipes")> Pipes
    <Description("Tubes")> Tubes
    <Description("Transitions")> Transitions
    <Description("Rectangular Plates")> PlatesRect
    <Description("Circular Plates")> PlatesCircular
    <Description("Connections")> Connections
End Enum
