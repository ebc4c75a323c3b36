' Lists the four pier cross-section shapes, solid or hollow and rectangular or circular, each with
' a display label.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Enumeration for pier types.
''' </summary>
Public Enum BridgePierType

    <Description("Solid Rectangular Pier")> eRectSolid

    <Description("Hollow Rectangular Pier")> eRectHollow

    <Description("Solid Circular Pier")> eCircularSolid

    <Description("Hollow Circular Pier")> eCircularHollow


End Enum
