' Holds the program's model data as shared global state. Each kind of object, property, case or
' definition gets an Integer count beside an array of a structure type from
' CSIMDIForm.SAP2000Form. Counts start at zero and arrays at Nothing until a caller sizes and
' fills them. Nothing here ties a count to its array's length, so callers must keep each pair
' consistent. Names ending in E reuse several of the same structure types with their own counters.
Namespace SAP2000UI
''' <summary>
''' Module members are implicitly Shared, so one copy of each field below exists for the whole
''' process and is visible throughout the SAP2000UI namespace.
''' </summary>
Public Module SAPData

#Region "   POINT OBJECTS"
    ''' <summary>
    ''' Count for PointObjects; the same count-plus-array pairing repeats for each category that
    ''' follows.
    ''' </summary>
    Public NumberPointObjects As Integer
    Public PointObjects() As CSIMDIForm.SAP2000Form.S_POINTOBJECTS
#End Region

#Region "   LINE OBJECTS"
    Public NumberLineObjects As Integer
    Public LineObjects() As CSIMDIForm.SAP2000Form.S_LINEOBJECTS
#End Region

#Region "   AREA OBJECTS"
    Public NumberAreaObjects As Integer
    Public AreaObjects() As CSIMDIForm.SAP2000Form.S_AREAOBJECTS
#End Region

#Region "   SOLID OBJECTS"
    Public NumberSolidObjects As Integer
    Public SolidObjects() As CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS
#End Region

#Region "   NLLINK OBJECTS"
    Public NumberNLLinkObjects As Integer
    Public NLLinkObjects() As CSIMDIForm.SAP2000Form.S_NLLINKOBJECTS
#End Region

#Region "   MATERIALS"
    Public NumberMaterials As Integer
    Public Material() As CSIMDIForm.SAP2000Form.S_Material
#End Region

#Region "   FRAME SECTIONS"
    Public NumberSections As Integer
    Public Section() As CSIMDIForm.SAP2000Form.SECTIONARRAY
#End Region

#Region "   CABLE PROPERTIES"
    Public NumberCableProps As Integer
    Public CableProp() As CSIMDIForm.SAP2000Form.CABLEPROPERTYARRAY
#End Region

#Region "   TENDON PROPERTIES"
    Public NumberTendonProps As Integer
    Public TendonProp() As CSIMDIForm.SAP2000Form.TENDONPROPERTYARRAY
#End Region

#Region "   AREA SECTIONS"
    Public NumberShellSections As Integer
    Public ShellSection() As CSIMDIForm.SAP2000Form.SHELLSECTIONARRAY
#End Region

#Region "   SOLID PROPERTIES"
    Public NumberSolidProps As Integer
    Public SolidProp() As CSIMDIForm.SAP2000Form.SOLIDPROPERTYARRAY
#End Region

#Region "   NLLINK PROPERTIES"
    Public NumberNLLinkProps As Integer
    Public NLLinkProp() As CSIMDIForm.SAP2000Form.NLLINKPROPARRAY
    ''' <summary>
    ''' NLLink properties are split into two collections, NLLinkProp and the FD variant, each with
    ''' its own count and structure type.
    ''' </summary>
    Public NumberNLLinkFDProps As Integer
    Public NLLinkFDProp() As CSIMDIForm.SAP2000Form.NLLINKFDPROPARRAY
#End Region

#Region "   HINGE PROPERTIES"
    Public NumberHingeProps As Integer
    Public HingeProp() As CSIMDIForm.SAP2000Form.S_HingeProp
#End Region

#Region "   CONSTRAINTS"
    Public NumberConstraints As Integer
    Public Constraint() As CSIMDIForm.SAP2000Form.CONSTRAINTARRAY
#End Region

#Region "   SPRINGS"
    Public NumberSprings As Integer
    Public Spring() As CSIMDIForm.SAP2000Form.TYSpring
#End Region

#Region "   COORD SYSTEMS"
    Public NumberCoordSystems As Integer
    Public CoordSystem() As CSIMDIForm.SAP2000Form.COORDSYSTEMARRAY
#End Region

#Region "   PATTERNS"
    Public NumberPatterns As Integer
    Public Pattern() As CSIMDIForm.SAP2000Form.PATTERNARRAY
#End Region

#Region "   GROUPS"
    Public NumberGroups As Integer
    ''' <summary>
    ''' Groop holds the group entries; the spelling stands as declared and each reference must use
    ''' it.
    ''' </summary>
    Public Groop() As CSIMDIForm.SAP2000Form.GROUPARRAY
#End Region

#Region "   LOAD PATTERNS"
    Public NumberLoadPatterns As Integer
    Public LoadPattern() As CSIMDIForm.SAP2000Form.LOADPATTERNARRAY
    ''' <summary>
    ''' LoadPatternE uses the same LOADPATTERNARRAY structure as LoadPattern but keeps its own
    ''' count, so the two lists are sized and filled independently.
    ''' </summary>
    Public NumberLoadPatternEs As Integer
    Public LoadPatternE() As CSIMDIForm.SAP2000Form.LOADPATTERNARRAY
#End Region

#Region "   ANALYSIS CASES"
    Public NumberAnalysisCases As Integer
    Public AnalysisCase() As CSIMDIForm.SAP2000Form.ANALYSISCASEARRAY
#End Region

#Region "   COMBOS"
    Public NumberCombos As Integer
    Public Combo() As CSIMDIForm.SAP2000Form.COMBOARRAY
#End Region

#Region "   DESIGN REQUESTS"
    Public NumberDesignRequests As Integer
    Public DesignRequest() As CSIMDIForm.SAP2000Form.DesignRequestTYP
#End Region

#Region "   BRIDGE LAYOUT"
    Public NumberLayoutLines As Integer
    Public LayoutLine() As CSIMDIForm.SAP2000Form.S_BridgeLayout
    ''' <summary>
    ''' Held as one value with no count, unlike the arrays around it.
    ''' </summary>
    Public BridgeMiscParameters As CSIMDIForm.SAP2000Form.S_BridgeMiscParameters
#End Region

#Region "   POINT ELEMENTS"
    Public NumberPointElements As Integer
    Public PointElement() As CSIMDIForm.SAP2000Form.TYPOINTELEMENT
#End Region

#Region "   CONSTRAINTES"
    Public NumberConstraintEs As Integer
    ''' <summary>
    ''' Shares CONSTRAINTARRAY with Constraint; SpringE and PatternE below likewise reuse TYSpring
    ''' and PATTERNARRAY, each with a separate counter.
    ''' </summary>
    Public ConstraintE() As CSIMDIForm.SAP2000Form.CONSTRAINTARRAY
#End Region

#Region "   SPRINGES"
    Public NumberSpringEs As Integer
    Public SpringE() As CSIMDIForm.SAP2000Form.TYSpring
#End Region

#Region "   PATTERNES"
    Public NumberPatternEs As Integer
    Public PatternE() As CSIMDIForm.SAP2000Form.PATTERNARRAY
#End Region

#Region "   NUMBER OF SELECTED OBJECTS AND ELEMENTS"
    ''' <summary>
    ''' Selection counters hold only totals, with no arrays of selected items here; frames are
    ''' tallied as a whole and also split into straight and curved.
    ''' </summary>
    Public NumberSelectedPointObjects As Integer
    Public NumberSelectedLineObjects As Integer
    Public NumberSelectedAreaObjects As Integer
    Public NumberSelectedSolidObjects As Integer
    Public NumberSelectedNLLinkObjects As Integer
    Public NumberSelectedAreaEdges As Integer
    Public NumberSelectedGenRefLineObjects As Integer
    Public NumberSelectedGridObjects As Integer
    Public NumberSelectedPrestressObjects As Integer
    Public NumberSelectedFrameObjects As Integer
    Public NumberSelectedFrameStraightObjects As Integer
    Public NumberSelectedFrameCurvedObjects As Integer
    Public NumberSelectedCableObjects As Integer
    Public NumberSelectedTendonObjects As Integer

    ''' <summary>
    ''' The element counters mirror the object counters for points, lines, areas, solids and
    ''' NLLinks.
    ''' </summary>
    Public NumberSelectedPointElements As Integer
    Public NumberSelectedLineElements As Integer
    Public NumberSelectedAreaElements As Integer
    Public NumberSelectedSolidElements As Integer
    Public NumberSelectedNLLinkElements As Integer
#End Region

#Region "   LOAD CASES"
    ''' <summary>
    ''' The two codes distinguish an analysis case (0) from a combo (1) as the source of a response.
    ''' </summary>
    Public Const RESPONSE_CASE_ANALYSIS = 0
    Public Const RESPONSE_CASE_COMBO = 1
#End Region

End Module
End Namespace
