' Declares value types for meshing choices and mouse positions, and enums that name drawable
' component kinds and structural groups. Enum members carry Description text from
' System.ComponentModel to serve as display names. The StructLayout attribute comes from
' InteropServices.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Sequential layout keeps the fields in declared order in memory. Each field picks a meshing style
''' for one kind of structural part.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure sSAPMeshOptions
    Public Transoms As MeshColumns
    Public Columns As MeshColumns
    Public Deck As MeshForDeck
    Public Footings As MeshForFooting
    Public Piles As MeshForPiles
    Public Soil As MeshForSoil
End Structure

''' <summary>
''' Holds one pointer position four ways, raw and snapped, in mouse and in global coordinates, so
''' the unsnapped input stays available beside the snapped result.
''' </summary>
Public Structure sDrawingPoint
    Public MouseRaw As ZENLELIX.NAUtil.Gr3D.sPoint3D
    Public MouseSnaped As ZENLELIX.NAUtil.Gr3D.sPoint3D
    Public GlobalRaw As ZENLELIX.NAUtil.Gr3D.sPoint3D
    Public GlobalSnaped As ZENLELIX.NAUtil.Gr3D.sPoint3D
End Structure

''' <summary>
''' Each category lines up with one of the component enums that follow it, which lists that
''' category's kinds.
''' </summary>
Public Enum eComponentCategories
    <Description("Pipes")> Pipes
    <Description("Tubes")> Tubes
    <Description("Transitions")> Transitions
    <Description("Rectangular Plates")> PlatesRect
    <Description("Circular Plates")> PlatesCircular
    <Description("Connections")> Connections
End Enum
Public Enum eComponentPipes
    <Description("Straight")> PipeStraight
    <Description("Bent Sharply")> PipeBentSharply
    <Description("Bent Arc")> PipeBentArc
    <Description("Unequal S Bend")> PipeUnequalSBend
    <Description("Single U Bend")> PipeSingleUBend
End Enum
Public Enum eComponentTubes
    <Description("Straight")> TubeStraight
    <Description("Bent Sharply")> TubeBentSharply
End Enum
Public Enum eComponentTransitions
    <Description("Pipe to Pipe")> TransitionPipePipe
End Enum
Public Enum eComponentPlatesRectangular
    <Description("Without Hole")> PlateRectangle
    <Description("With Rectangular Hole")> PlateRectangleHoleRectangle
    <Description("With Circular Hole")> PlateRectangleHoleCircle
End Enum
Public Enum eComponentPlatesCircular
    <Description("Without Hole")> PlateCircle
    <Description("With Rectangular Hole")> PlateCircleHoleRectangle
    <Description("With Circular Hole")> PlateCircleHoleCircle
End Enum
Public Enum eComponentConnections
    <Description("Pipe and Rectangular Plate")> ConnectionPipeRectPlate
    <Description("Pipe and Circular Plate")> ConnectionPipeCirclePlate
    <Description("Pipe with Two Pipe Branches")> ConnectionPipePipe2
End Enum
''' <summary>
''' None is 0, so a variable left at its default means no group; the rest count up from 1 to 7.
''' </summary>
Public Enum GroupRepresentations
    None = 0
    ConstructionSequance
    Deck
    Pile
    Pylon
    Footing
    Cable
    Pier
End Enum
