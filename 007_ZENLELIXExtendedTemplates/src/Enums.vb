' Enumerations for pipe component categories, pipe shapes and pipe connection kinds, each member
' tagged with a Description label. Values follow declaration order, so reordering members changes
' any value already stored as an integer.
Imports System.ComponentModel

Public Enum eComponentCategories
    <Description("Pipes")>
    Pipes
    <Description("Tubes")>
    Tubes
    <Description("Transitions")>
    Transitions
    <Description("Rectangular Plates")>
    PlatesRect
    <Description("Circular Plates")>
    PlatesCircular
    <Description("Connections")>
    Connections
End Enum
''' <summary>
''' PipeStraight is 0, so it is what an unset variable of this type holds.
''' </summary>
Public Enum eComponentPipes
    <Description("Straight")>
    PipeStraight
    <Description("Bent Sharply")>
    PipeBentSharply
    <Description("Bent Arc")>
    PipeBentArc
    <Description("Unequal S Bend")>
    PipeUnequalSBend
    <Description("Single U Bend")>
    PipeSingleUBend
End Enum
Public Enum eComponentConnections
    <Description("Pipe and Rectangular Plate")>
    ConnectionPipeRectPlate
    <Description("Pipe and Circular Plate")>
    ConnectionPipeCirclePlate
    <Description("Pipe with Two Pipe Branches")>
    ConnectionPipePipe2
End Enum
