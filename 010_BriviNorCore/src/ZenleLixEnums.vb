' Collects the enums for materials, supports, sections, foundations, mouse tools, units, views and
' meshing choices, most tagged with Description text for display. Several enums give a second name
' to an existing value, so two names denote one number. A few start at 1 or use fixed numbers
' rather than counting from 0, which leaves 0 unnamed. Two Friend structures at the end hold plain
' fields and no methods.
Imports System.ComponentModel

Public Enum eStandardMatUsage
    DeckSlab
    DeckGirder
    DeckBeams
    Cables
    Pylon
    PileCap
    Piles
    Pier
    PierFooting
    Transom
    Column
    Rigid
    ''' <summary>
    ''' These three names reuse earlier values: Drilled_Co_Concrete equals Column (10), Cofferdam
    ''' equals PileCap (5) and Footing equals PierFooting (8), so a comparison cannot tell an alias
    ''' from its original.
    ''' </summary>
    Drilled_Co_Concrete = Column
    Cofferdam = PileCap
    Footing = PierFooting
End Enum
Public Enum eStiffnessType
    <Description("Fixed")> Fixed
    <Description("Free")> Free
    <Description("Spring")> Spring
End Enum
Public Enum ePipeSuppDOFQuickTypes
    <Description("Fixed")> Fixed
    <Description("Free")> Free
    <Description("Partial Fixity")> PartialRestaint
End Enum
''' <summary>
''' This and the three enums after it share the members Rigid = 0 and LinearSpring = 1, but they are
''' separate types, so a value of one needs a cast to be used as another.
''' </summary>
Public Enum ePipeSuppStiffnessTypes
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
Public Enum ePipeGuideDOFStiffnessTypes
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
Public Enum ePipeHangerTypes
    <Description("Rigid Hanger")> Rigid
    <Description("Spring Hanger")> LinearSpring
End Enum
Public Enum ePipeRodHangerStiffnessTypes
    <Description("Rigid")> Rigid
    <Description("Linear Spring")> LinearSpring
End Enum
Public Enum eTestModels
    ''' <summary>
    ''' Values count by position, 0 to 6, so Model5 is 3 and Model8 is 6; the Description text
    ''' follows the position rather than the member name.
    ''' </summary>
    <Description("Default")> DefaultModel
    <Description("Model 1")> Model1
    <Description("Model 2")> Model2
    <Description("Model 3")> Model5
    <Description("Model 4")> Model6
    <Description("Model 5")> Model7
    <Description("Model 6")> Model8
End Enum
Public Enum eFrameSectionTypes
    Rectanglular = 0
    Circular = 1
    CircularHollow = 2
    RectangularHollow  = 3
    ''' <summary>
    ''' Each Concrete_ name aliases one of the four shapes above and shares its value, 0 to 3; no
    ''' member has the value 4 or 5.
    ''' </summary>
    Concrete_Rectangular = Rectanglular
    Concrete_Circle = Circular
    Concrete_Pipe = CircularHollow
    Concrete_Rect_Tube = RectangularHollow
    ' The analysis program's own numbers for these shapes, as its PropFrame.GetTypeOAPI gives them.
    Box = 6
    Pipe = 7
    Rectangular = 8
    Circle = 9
End Enum
Public Enum eMaterialTypes
    ''' <summary>
    ''' Numbering starts at 1, so a variable left at its default of 0 matches neither Steel nor
    ''' Concrete.
    ''' </summary>
    Steel = 1
    Concrete = 2
End Enum
''' <summary>
''' Same members and values as ePierFoundationTypes below, but a distinct type.
''' </summary>
Public Enum ePylonFoundationTypes
    <Description("Fixed")> Fixed
    <Description("Footing")> Footing
    <Description("Pile Group")> PileGroup
End Enum
Public Enum ePierFoundationTypes
    <Description("Fixed")> Fixed
    <Description("Footing")> Footing
    <Description("Pile Group")> PileGroup
End Enum
''' <summary>
''' Values run 0 to 21 by position: None at 0 is the default, the four Select tools take 2 to 5 and
''' the four Deselect tools take 6 to 9.
''' </summary>
Public Enum eMouseToolTypes
    <Description("None")> None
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
    <Description("Quick Draw Frame")> QuickDrawFrameInWin
    <Description("Quick Draw Bracing")> QuickDrawBracing
    <Description("Quick Draw Column")> QuickDrawColumn
    <Description("Quick Draw Beam")> QuickDrawBeam
End Enum
Public Enum eDBUnitLength
    ''' <summary>
    ''' MM comes first, so an unset unit variable reads as millimetres.
    ''' </summary>
    MM
    CM
    M
    Inch
    Ft
End Enum
Public Enum eLeftRight
    Left
    Right
End Enum
Public Enum eViewPointFormat
    XY
    XZ
    YZ
End Enum
Public Enum MeshForDeck
    <Description("Frame Only")> FrameOnly
    <Description("Frame and Shell")> FrameAndShell
    <Description("Shell Only")> ShellOnly
    <Description("Solid")> Solid
End Enum
Public Enum MeshForFooting
    <Description("Shell")> Shell
    <Description("Solid")> Solid
End Enum
Public Enum MeshForPiles
    <Description("Frame")> Frame
    <Description("Shell")> Shell
    <Description("Solid")> Solid
End Enum
Public Enum MeshForSoil
    <Description("Point Spring")> PointSpring
    <Description("Line Spring")> LineSpring
    <Description("Area Spring")> AreaSpring
    <Description("Solid")> Solid
End Enum
Public Enum MeshColumns
    <Description("Frame")> Frame
    <Description("Shell")> Shell
    <Description("Solid")> Solid
    ''' <summary>
    ''' FrameColumn is a second name for Frame, value 0, and not a fourth choice.
    ''' </summary>
    FrameColumn = Frame
End Enum
Public Enum eMeshForDeckGirders
    <Description("Frames")> Frames
    <Description("Shell")> Shell
End Enum
''' <summary>
''' Numbering starts at 1, so the default 0 names no shell type.
''' </summary>
Public Enum eShellTypes
    ShellThin = 1
    ShellThick = 2
    PlateThin = 3
    PlateThick = 4
    Membrane = 5
    ShellLayeredNonlinear = 6
End Enum
Public Enum StayCablePlanes
    <Description("Single Plane")> SinglePlane
    <Description("Double Plane")> DoublePlane
End Enum
Public Enum StayCablePatternTypes
    <Description("Fan")> Fan
    <Description("Harp")> Harp
    <Description("Parallel")> Parallel
End Enum
Public Enum eTest
    <Description("Test1")> Test1
    <Description("Test2")> Test2
End Enum
Public Enum eEdgeConstraintStiffnessType
    <Description("Fixed")> Fixed
    <Description("Hinge")> Hinge
    <Description("Roller")> Roller
End Enum
Public Enum eContraintTypes
    ''' <summary>
    ''' Body = 1 is the only member, so the default 0 names no constraint type.
    ''' </summary>
    Body = 1
End Enum
''' <summary>
''' Friend limits this structure to its own assembly. Its fields are plain Integer, Short and String
''' values, kept in declared order, with no methods.
''' </summary>
Friend Structure VLSFeatureInfo
    Public structSz As Integer
    Public is_standalone As Short
    Public lic_type As Integer
    Public isCommuter As Integer
    Public plain_vendor_info As String
    Public vendor_info As String
    Public death_day As Integer
    Public birth_day As Integer
    Public is_node_locked As Integer
    Public cl_lock_info As String
    Public server_locking_info As String
    Public num_licenses As Integer
End Structure
''' <summary>
''' Holds only the single Integer field structSz.
''' </summary>
Friend Structure VLSVMInfo
    Public structSz As Integer
End Structure
