' Lists rectangular plate components: solid, or pierced by a rectangular or circular hole, with a
' Description label for display.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Rectangular Plates
''' </summary>
''' <remarks></remarks>
Public Enum eComponentPlatesRectangular
    <Description("Without Hole")> PlateRectangle
    <Description("With Rectangular Hole")> PlateRectangleHoleRectangle
    <Description("With Circular Hole")> PlateRectangleHoleCircle
End Enum
