' Lists the mouse modes for selecting, deselecting, drawing and navigating the view, each with a
' Description label; values run from 0 in declaration order.
Option Strict On
Option Explicit On
Imports System.ComponentModel
''' <summary>
''' Mouse ToolTypes (Draw/Select/Deselect Pointers)
''' </summary>
''' <remarks></remarks>
Public Enum eMouseToolTypes
    ''' <summary>
    ''' As value 0, this is also what an unassigned variable of this enumeration holds.
    ''' </summary>
    <Description("None")> None 'use for SelectOnly / Slide mode
    <Description("Pointer")> Pointer
    <Description("Select Pointer")> SelectPointer
    <Description("Select Line")> SelectLine
    <Description("Select Polyline")> SelectPolyline
    <Description("Select Polygon")> SelectPolygon
    <Description("Deselect Pointer")> DeselectPointer
    <Description("Deselect Line")> DeselectLine
    <Description("Deselect Polyline")> DeselectPolyline
    <Description("Deselect Polygon")> DeselectPolygon
    <Description("Draw Pipe Point")> DrawPoint
    <Description("Draw Component")> DrawComponent
    <Description("Draw Frame")> DrawFrame
    <Description("Draw Area")> DrawArea
    <Description("Pan")> Pan
    <Description("Zoom")> Zoom
    <Description("Camera")> Camera
    <Description("Slide Component")> SlideComponent

    ''' <summary>
    ''' The quick draw modes come after the navigation and slide modes, so their values start at 18.
    ''' </summary>
    <Description("Quick Draw Frame")> QuickDrawFrameInWin
    <Description("Quick Draw Bracing")> QuickDrawBracing
    <Description("Quick Draw Column")> QuickDrawColumn
    <Description("Quick Draw Beam")> QuickDrawBeam
End Enum
