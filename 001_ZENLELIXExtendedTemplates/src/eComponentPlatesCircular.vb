' Lists circular plate components: solid, or with a rectangular or circular hole, each carrying
' its display label.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Circular Plates
''' </summary>
''' <remarks></remarks>
Public Enum eComponentPlatesCircular
    <Description("Without Hole")> PlateCircle
    <Description("With Rectangular Hole")> PlateCircleHoleRectangle
    <Description("With Circular Hole")> PlateCircleHoleCircle
End Enum
