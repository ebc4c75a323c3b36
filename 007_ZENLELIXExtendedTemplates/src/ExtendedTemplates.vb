' Declares shared enumerations and value structures, with no methods and so no control flow of its
' own. The enums cover shell element kinds, constraint kinds, mouse tool modes, length units and
' component plate, tube and transition subtypes. The structures group point and area ID lists, a
' drawing point in raw and snapped forms, per-part mesh options and saved DirectX view settings.
Option Explicit On

''' <summary>
''' Values start at 1, so an uninitialized eShellTypes variable holds 0, which matches no named
''' member.
''' </summary>
Public Enum eShellTypes
    ShellThin = 1
    ShellThick = 2
    PlateThin = 3
    PlateThick = 4
    Membrane = 5
    ShellLayeredNonlinear = 6
End Enum

''' <summary>
''' Body is the only member and equals 1, so the default value 0 has no name.
''' </summary>
Public Enum eContraintTypes
    Body = 1
End Enum

''' <summary>
''' None = 0 is the value of any uninitialized variable of this type. Descriptions can differ from
''' member names, for example DrawPoint reads "Draw Pipe Point", so text lookups must use the
''' attribute string.
''' </summary>
Public Enum eMouseToolTypes

    <ComponentModel.Description("None")>
    None = 0

    <ComponentModel.Description("Pointer")>
    Pointer = 1

    <ComponentModel.Description("Select Pointer")>
    SelectPointer = 2

    <ComponentModel.Description("Select Line")>
    SelectLine = 3

    <ComponentModel.Description("Select Polyline")>
    SelectPolyline = 4

    <ComponentModel.Description("Select Polygon")>
    SelectPolygon = 5

    <ComponentModel.Description("Deselect Pointer")>
    DeselectPointer = 6

    <ComponentModel.Description("Deselect Line")>
    DeselectLine = 7

    <ComponentModel.Description("Deselect Polyline")>
    DeselectPolyline = 8

    <ComponentModel.Description("Deselect Polygon")>
    DeselectPolygon = 9

    <ComponentModel.Description("Draw Pipe Point")>
    DrawPoint = 10

    <ComponentModel.Description("Draw Component")>
    DrawComponent = 11

    <ComponentModel.Description("Draw Frame")>
    DrawFrame = 12

    <ComponentModel.Description("Draw Area")>
    DrawArea = 13

    <ComponentModel.Description("Pan")>
    Pan = 14

    <ComponentModel.Description("Zoom")>
    Zoom = 15

    <ComponentModel.Description("Camera")>
    Camera = 16

    <ComponentModel.Description("Slide Component")>
    SlideComponent = 17

    <ComponentModel.Description("Quick Draw Frame")>
    QuickDrawFrameInWin = 18

    <ComponentModel.Description("Quick Draw Bracing")>
    QuickDrawBracing = 19

    <ComponentModel.Description("Quick Draw Column")>
    QuickDrawColumn = 20

    <ComponentModel.Description("Quick Draw Beam")>
    QuickDrawBeam = 21

End Enum

''' <summary>
''' MM = 0, so millimetres is what an unset unit field yields.
''' </summary>
Public Enum eDBUnitLength
    MM = 0
    CM = 1
    M = 2
    Inch = 3
    Ft = 4
End Enum

''' <summary>
''' The arrays in this structure are Nothing until allocated, so AreaCount alone does not prove they
''' can be indexed.
''' </summary>
Public Structure udtPointAreaList
    Dim AreaCount As Integer
    Dim AreaID() As Integer
    Dim AreaPtID() As Integer
End Structure
''' <summary>
''' Each point is kept in mouse and global coordinates, both before and after snapping.
''' </summary>
Public Structure sDrawingPoint

    Dim MouseRaw As NAUtil.Gr3D.sPoint3D
    Dim MouseSnaped As NAUtil.Gr3D.sPoint3D
    Dim GlobalRaw As NAUtil.Gr3D.sPoint3D
    Dim GlobalSnaped As NAUtil.Gr3D.sPoint3D

End Structure

Public Structure sSAPMeshOptions
    Dim Pylons As MeshForPylons
    Dim Deck As MeshForDeck
    Dim Footings As MeshForFooting
    Dim Piles As MeshForPiles
    Dim Soil As MeshForSoil
End Structure

''' <summary>
''' Vector3 is a value type, so assigning this structure copies the whole saved view rather than
''' sharing it.
''' </summary>
Public Structure sDXSettings
    Dim m_DXPreviousEye As SharpDX.Vector3
    Dim m_DXPreviousFocus As SharpDX.Vector3
    Dim m_DXPreviousCurrentDX As Single
    Dim m_DXPreviousCurrentDY As Single
    Dim m_DXPreviousHeight As Single
    Dim m_DXPreviousWidth As Single
    Dim m_DXPreviousZoomFactor As Single
End Structure

Public Enum eComponentPlatesCircular
    <ComponentModel.Description("Without Hole")>
    PlateCircle = 0
    <ComponentModel.Description("With Rectangular Hole")>
    PlateCircleHoleRectangle = 1
    <ComponentModel.Description("With Circular Hole")>
    PlateCircleHoleCircle = 2
End Enum
''' <summary>
''' Both plate enums use one numbering: 0 without hole, 1 rectangular hole, 2 circular hole.
''' </summary>
Public Enum eComponentPlatesRectangular
    <ComponentModel.Description("Without Hole")>
    PlateRectangle = 0
    <ComponentModel.Description("With Rectangular Hole")>
    PlateRectangleHoleRectangle = 1
    <ComponentModel.Description("With Circular Hole")>
    PlateRectangleHoleCircle = 2
End Enum

Public Enum eComponentTubes
    <ComponentModel.Description("Straight")>
    TubeStraight = 0
    <ComponentModel.Description("Bent Sharply")>
    TubeBentSharply = 1
End Enum

Public Enum eComponentTransitions
    <ComponentModel.Description("Pipe to Pipe")>
    TransitionPipePipe = 0
End Enum
