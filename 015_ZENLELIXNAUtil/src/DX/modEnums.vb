' Declares the enumerations shared by the viewing, drawing and modelling code, in three
' namespaces: DX for mouse tools, Gr2D for 2D cursors, drawing constraints, end modes, viewer
' modes and snap symbols, and Gr3D for geometry, mesh, view, result, load, support, section and
' selection categories. None of these types holds logic; callers pass the values around and branch
' on them. Members without an explicit value number from 0 upward by one, so their order fixes the
' stored value. Several enums end with alias names that reuse an earlier member's value, and
' eLoadCaseTypeBasic alone sets its own gapped numbers.
Imports System.Drawing

Namespace DX

    Public Enum MouseToolTypes
        None
        Pointer
        SelectPointer
        DrawPipe
        DrawFrame
        DrawArea
        Pan
        Zoom
        Camera
    End Enum

End Namespace

Namespace Gr2D

#Region "Unknown"

    ''' <summary>
    ''' Corners go left-bottom, left-top, right-top, right-bottom, so values 0 to 3 step round the
    ''' rectangle one corner at a time, and adding 1 modulo 4 always lands on a neighbouring corner.
    ''' </summary>
    Public Enum DimLocation
        LeftBot
        LeftTop
        RightTop
        RightBot
    End Enum

    ''' <summary>
    ''' DefaultType is 0, so an unassigned field of this type starts as the default cursor;
    ''' ZENLELIXAddObject is last at 14.
    ''' </summary>
    Public Enum GrCursorTypes
        DefaultType
        Wait
        DrawPlus
        SizeX
        SizeY
        SizeXY
        SizeRotate
        MoveX
        MoveY
        MoveXY
        ZoomWin
        Pan
        Previous
        NotMoveable
        ZENLELIXAddObject
    End Enum

    ''' <summary>
    ''' None = 0 and FullAuto = 1 come first, and the axis, angle and length choices take 2 to 12 in
    ''' listed order, so inserting a member shifts every later stored value.
    ''' </summary>
    Public Enum GrDrawContraintTypes
        None
        FullAuto
        X
        Y
        A45
        XY
        XY45
        Angle
        Length
        LengthAndAngle
        DxDy
        X1Y1
        X2Y2
    End Enum

    ''' <summary>
    ''' FullAuto is 0 and OneClick through FourClick are 1 to 4, the same as their click counts, so
    ''' CInt of those four gives the number of clicks; Enter, DoubleClick and DoubleClickEnter
    ''' follow as 5 to 7.
    ''' </summary>
    Public Enum GrDrawEndModes
        FullAuto
        OneClick
        TwoClick
        ThreeClick
        FourClick
        Enter
        DoubleClick
        DoubleClickEnter
    End Enum

    ''' <summary>
    ''' Members run from None = 0 to DrawArc3Pt = 23, with MovePan at 9 and ZoomWindow at 12.
    ''' </summary>
    Public Enum GrViewerModes
        None
        SelectGen
        SelectAtPoint
        SelectOnLine
        SlectOnPlane
        SlectInBox3D
        SlectInRect2D
        SelectByLine
        RotateCamera
        MovePan
        MoveWalk
        ZoomInOut
        ZoomWindow
        DrawPoint
        DrawLine
        DrawRectangle
        DrawPolyline
        DrawPolygon
        DrawCurveGen
        DrawBezier4Pt
        DrawBezierCont
        DrawObject
        DrawDimLine3Pt
        DrawArc3Pt
        ''' <summary>
        ''' These five names add no values: Pan and grViewerModePan equal MovePan (9), and
        ''' RubberBandZoom, RUBBERZOOM and grViewerModeRubberBandZoom equal ZoomWindow (12). Because
        ''' the last alias is 12, a member added after this line would get 13 and clash with
        ''' DrawPoint, so new members belong above it. ToString on 9 or 12 may return any of the
        ''' names sharing that value.
        ''' </summary>
        Pan = MovePan : grViewerModePan = MovePan : RubberBandZoom = ZoomWindow : RUBBERZOOM = ZoomWindow : grViewerModeRubberBandZoom = ZoomWindow
    End Enum

    Public Enum eSnapSymbols
        Point
        LineMidPoint
        FineGrid
        Paralell
        EndPoint
        Intersection
        AngleAlign
    End Enum

#End Region

End Namespace


Namespace Gr3D

#Region "Updated 2019"

    Public Enum ePipeStressForDisplay
        Longitudinal
        LongitudinalMax
        Hoop
        Stress11Min
        Stress11Max
        Stress11MaxMin
        VonMises
    End Enum

    ''' <summary>
    ''' X, Y and Z are 0 to 2 and Line is 3; every alias below equals one of these four, so a stored
    ''' value never records a sign and YMinus and ZMinus are indistinguishable from Y and Z.
    ''' </summary>
    Public Enum eAxisDirections
        X
        Y
        Z
        Line
        eXaxis = X : eYaxis = Y : eZaxis = Z : Dir_X = X : Dir_Y = Y : Dir_Z = Z : Dir_Undefinded = Line
        ''' <summary>
        ''' The final alias ZMinus equals Z (2), so a member appended after it would get 3 and
        ''' collide with Line.
        ''' </summary>
        X_Axis = X : Y_Axis = Y : Z_Axis = Z : RotateZ = Z : Axis1 = X : Axis2 = Y : Axis3 = Z : AxisY = Y : eY = Y : YMinus = Y : ZMinus = Z
    End Enum

#End Region

#Region "Unknown"
    Public Enum eObjectDiscretizationTypes
        None
        FiniteElements
        ParametricObjects
    End Enum

    Public Enum eObjectRepresentationTypes
        None
        ClineAndMidPlane
        Extruded
        SolidSurface
    End Enum

    Public Enum eGeomEntityTypes
        None
        Point
        Line
        Path
        Polyline
        Area
        Tetra
        Solid
        Cube
        Cylinder
        Sphere
        DimLine
        Callout
        Text
        Model
        Triangle
        TriangleMesh
        ''' <summary>
        ''' GMTriangle and eTriangle are Triangle (15), GMLine is Line (2), AreaEntity and ePolygon
        ''' are Area (5). A member appended after ePolygon would take 6, the value of Tetra, so
        ''' additions go before this line.
        ''' </summary>
        GMTriangle = Triangle : GMLine = Line : AreaEntity = Area : eTriangle = Triangle : ePolygon = Area
    End Enum

    Public Enum eMeshEnitityTypes
        Lines
        Quads
        Triangles
        TriangleMesh
        RbarsAndPlates
    End Enum


    ''' <summary>
    ''' Order is not coarse-to-fine: Normal = 0, Fine = 1, VeryFine = 2, then Coarse = 3 to
    ''' ExtremelyCoarse = 5, so a numeric comparison does not rank mesh density.
    ''' </summary>
    Public Enum eMeshLevels
        Normal
        Fine
        VeryFine
        Coarse
        VeryCoarse
        ExtremelyCoarse
    End Enum

    ''' <summary>
    ''' The shared names carry other numbers here (Coarse = 1, Normal = 2, Fine = 3) than in
    ''' eMeshLevels (Coarse = 3, Normal = 0, Fine = 1), so a cast between the two maps by number,
    ''' not by name; Auto = 0 has no counterpart there.
    ''' </summary>
    Public Enum eMeshLevelUserOptions
        Auto
        Coarse
        Normal
        Fine
    End Enum

    Public Enum eModelViewTypes
        None
        All
        LineModel
        WireMesh
        Rendered
        Developed
        FEMesh
        ''' <summary>
        ''' WireFrameView equals WireMesh (3) and RenderedView equals Rendered (4); they are not
        ''' separate view types.
        ''' </summary>
        WireFrameView = WireMesh : RenderedView = Rendered
    End Enum

    Public Enum eResultDisplayTypes
        None
        ForceDiagrams
        DeformedShape
        MemberStresses
        CodeStresses
        SupportReactions
        RestraintReactions
        VirtualWorkDiagrams
        ResponseSpectrumCurve
        StaticPushoverCurve
        HingeResults
        PlotFunctions
        AppliedLoads
        FrameDesignResults
        FrameDesignData
    End Enum

    Public Enum eLoadResulTypes
        LoadCase
        LoadCombo
        ModalCase
    End Enum

    ''' <summary>
    ''' This enum and eFrameDesignResults each hold only None = 0, so any defined value of either
    ''' type is None.
    ''' </summary>
    Public Enum eFrameDesignData
        None
    End Enum

    Public Enum eFrameDesignResults
        None
    End Enum

    Public Enum ValueSigns
        All
        Positive
        Negative
    End Enum

    ''' <summary>
    ''' Numbers are set by hand with gaps (1, 2, 6, 7, 10, 12), so values can't be found by stepping
    ''' up from 1, Enum.IsDefined is False for a cast such as 3, and the default 0 of an unassigned
    ''' field names no member.
    ''' </summary>
    Public Enum eLoadCaseTypeBasic
        LinearStatic = 1
        NonlinearStatic = 2
        ModalEigen = 6
        ModalRitz = 7
        TimeHistory = 10
        TimeHistoryNL = 12
    End Enum

    Public Enum eCanSpringType
        Rigid
        Spring
        Constant
        Snubber
    End Enum

    Public Enum eZENLELIXObjectTypes
        None
        Slab
        SlabRibbed
        DropPanel
        Void
        Beam
        Ribs
        Column
        Wall
        IsoFooting
        CombFooting
        Mat
        Strip
        Pile
        Spring
        NLink
        Annotation
        Model
    End Enum

    Public Enum eZENLELIXLineSectionTypes
        General
        Rectangular
        Tee
        Angle
        Rib
        Upturn
        Circular
        Isection
        Box
        Channel
        LSection
        DLSection
        Pipe
        PieArc
        Pie
        Polygon
        Point
        Line
    End Enum

    Public Enum eDisplacementComponent
        UX
        UY
        UZ
        Resultant
    End Enum

    ''' <summary>
    ''' None = 0, DirD1 to DirD3 are 1 to 3 and DirR1 to DirR3 are 4 to 6, so each rotation is its
    ''' matching translation plus 3; DirHoop is 7.
    ''' </summary>
    Public Enum eDOFDirections
        None
        DirD1
        DirD2
        DirD3
        DirR1
        DirR2
        DirR3
        DirHoop
    End Enum

    Public Enum eMirrorPlaneTypes
        None
        GlobalXZ
        GlobalYZ
        GlobalXY
        LocalXZ
        LocalYZ
        LocalXY
        UserPlane
        ''' <summary>
        ''' XYPlane, XZPlane and YZPlane are aliases of GlobalXY (3), GlobalXZ (1) and GlobalYZ (2),
        ''' not extra entries.
        ''' </summary>
        XYPlane = GlobalXY : XZPlane = GlobalXZ : YZPlane = GlobalYZ
    End Enum

    ''' <summary>
    ''' Same plane names as eMirrorPlaneTypes but numbered from 0 without None (XY = 0, XZ = 1, YZ =
    ''' 2), while GlobalXY is 3 there, so the two do not convert by cast.
    ''' </summary>
    Public Enum eStandardPlaneTypes
        XY
        XZ
        YZ
    End Enum

    Public Enum ViewSelectionOptions
        None
        All
        Selected
        NotSelected
    End Enum

    ''' <summary>
    ''' All 55 members take 0 to 54 in listed order with no aliases; PipeRun is 1 here but 21 in
    ''' eViewDisplayItemTypes, so the two enums do not convert by cast.
    ''' </summary>
    Public Enum SelectionItemTypes
        None
        PipeRun
        ObjectType
        ObjectMaterial
        Elbows
        Tees
        Flanges
        Reducers
        Valves
        Nozzles
        EndCaps
        Crosses
        Support
        Point
        Frame
        Pipe
        BallJoint
        SlipJoint
        Coupling
        PipeProperties
        PipeDesignation
        PipeOuterDia
        PipeThickness
        PipeSchedule
        PipeGrade
        InsulationID
        InsultaionTh
        InsulationWperL
        CladdingID
        CladdingTh
        CladdingWperL
        LinnningID
        CorrosionTol
        ConetentID
        ByAssigns
        LoadAssign
        PipeTemperature
        PipePressure
        RangeReduction
        WeldQuality
        WeldReduction
        StressIntesification
        SupportTypes
        Anchors
        Guides
        VerticalStops
        LineStops
        RodHangers
        ConstSprings
        VariableSprings
        Snubbers
        CoupledSprings
        GeneralSupports
        TwoPointLinks
        Label
    End Enum

    ''' <summary>
    ''' Each member from None to ObjectColor (0 to 34) carries a System.ComponentModel.Description
    ''' label, which reflection over the enum's fields can read for display text.
    ''' </summary>
    Public Enum eViewDisplayItemTypes
        <System.ComponentModel.Description("None")> None
        <System.ComponentModel.Description("Cladding Materials")> CladdingMaterial
        <System.ComponentModel.Description("Cladding Thickness")> CladdingThickness
        <System.ComponentModel.Description("Cladding Weight Per Linear Unit")> CladdingWeightPerLinUnit
        <System.ComponentModel.Description("Corrosion Allowance")> CorrosionAllowance
        <System.ComponentModel.Description("Insulation Materials")> InsulationMaterials
        <System.ComponentModel.Description("Frame Material")> FrameMaterial
        <System.ComponentModel.Description("Frame Section")> FrameSection
        <System.ComponentModel.Description("Insulation Thickness")> InsulationThickness
        <System.ComponentModel.Description("Insulation Weight Per Linear Unit")> InsulationWeightPerLinUnit
        <System.ComponentModel.Description("Lining Materials")> LiningMaterial
        <System.ComponentModel.Description("Load Assigns")> LoadAssigns
        <System.ComponentModel.Description("Object Type")> ObjectType
        <System.ComponentModel.Description("Pipe Content")> PipeContent
        <System.ComponentModel.Description("Fluid Contents Weight Per Linear Unit")> PipeContentsWeightPerLinearUnit
        <System.ComponentModel.Description("Pipe Grade")> PipeGrade
        <System.ComponentModel.Description("Pipe Material")> PipeMaterial
        <System.ComponentModel.Description("Pipe Nominal Size")> PipeNominalSize
        <System.ComponentModel.Description("Pipe Outer Diameter")> PipeOuterDiameter
        <System.ComponentModel.Description("Pipe Pressure")> PipePressure
        <System.ComponentModel.Description("Pipe Properties")> PipeProperties
        <System.ComponentModel.Description("Pipe Run")> PipeRun
        <System.ComponentModel.Description("Pipe Schedule")> PipeSchedule
        <System.ComponentModel.Description("Pipe Temperature")> PipeTemperature
        <System.ComponentModel.Description("Pipe Wall Thickness")> PipeWallThickness
        <System.ComponentModel.Description("Range Reduction factor")> RangeReductionfactor
        <System.ComponentModel.Description("Stress Intensification Factors")> SIFs
        <System.ComponentModel.Description("Soil Springs Per Area Unit")> SoilSpringsPerAreaUnit
        <System.ComponentModel.Description("Soil Springs Per Linear Unit")> SoilSpringsPerLinUnit
        <System.ComponentModel.Description("Weld Quality Factor")> WeldQualityFactor
        <System.ComponentModel.Description("Weld Joint Strength Reduction Factors")> WeldReductionFactors
        <System.ComponentModel.Description("Flexibility Factors")> FlexibilityFactors
        <System.ComponentModel.Description("Delta T1")> DeltaT1
        <System.ComponentModel.Description("Delta T2")> DeltaT2
        <System.ComponentModel.Description("Objects Color")> ObjectColor
        ''' <summary>
        ''' These aliases have no Description of their own: FrameProperty is FrameSection (7),
        ''' AreaProperty is SoilSpringsPerAreaUnit (27), Load is LoadAssigns (11) and
        ''' ColorByBridgeObjID is ObjectColor (34), so looking up the attribute on an alias field
        ''' finds none.
        ''' </summary>
        FrameProperty = FrameSection : AreaProperty = SoilSpringsPerAreaUnit : Load = LoadAssigns : ColorByBridgeObjID = ObjectColor
    End Enum

#End Region

End Namespace
