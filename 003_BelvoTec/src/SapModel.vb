Option Strict Off
Option Explicit On

''' <summary>
''' The API root of the bridge program: its model. Each property hands out one part of the model; the
''' parts that this library has no wrapper for are served by the analysis API's wrappers (SAP2000v20).
''' Written from the callers, since no file declares it.
''' </summary>
Public Interface cSapModel
    ''' <summary>
    ''' Each member carries its own DispId, and late-bound COM clients call a member by that number
    ''' rather than by its place in the list. Renumbering a member, or giving its number to another,
    ''' would send those callers to the wrong member. Numbers 1 through 66 are all taken here, so a
    ''' new member would take 67.
    ''' </summary>
    <DispId(1)> ReadOnly Property Analyze() As cAnalyze
    ''' <summary>
    ''' AreaObj keeps DispId 2, right after Analyze at 1. The property list runs in alphabetical
    ''' order up to DesignSteel at 18.
    ''' </summary>
    <DispId(2)> ReadOnly Property AreaObj() As cAreaObj
    <DispId(3)> ReadOnly Property BridgeAdvancedSubstr() As cBridgeAdvancedSubstr
    <DispId(4)> ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper
    <DispId(5)> ReadOnly Property BridgeDesign() As cBridgeDesign
    <DispId(6)> ReadOnly Property BridgeModeler() As cBridgeModeler
    <DispId(7)> ReadOnly Property BridgeModeler_1() As cBridgeModeler_1
    ''' <summary>
    ''' The member is named BridgeObj, but it returns cBridge rather than a type named after the
    ''' property.
    ''' </summary>
    <DispId(8)> ReadOnly Property BridgeObj() As cBridge
    <DispId(9)> ReadOnly Property CableObj() As cCableObj
    <DispId(10)> ReadOnly Property ConstraintDef() As cConstraint
    <DispId(11)> ReadOnly Property CoordSys() As cCoordSys
    <DispId(12)> ReadOnly Property DatabaseTables() As cDatabaseTables
    <DispId(13)> ReadOnly Property DesignAluminum() As cDesignAluminum
    <DispId(14)> ReadOnly Property DesignColdFormed() As cDesignColdFormed
    <DispId(15)> ReadOnly Property DesignConcrete() As cDesignConcrete
    <DispId(16)> ReadOnly Property DesignConcreteShell() As cDesignConcreteShell
    <DispId(17)> ReadOnly Property DesignResults() As cDesignResults
    <DispId(18)> ReadOnly Property DesignSteel() As cDesignSteel
    ''' <summary>
    ''' DesignCompositeColumn is declared among the design parts but keeps DispId 65, after the 61
    ''' to 64 given to PropLink through PropTendon. Moving this line is harmless; changing its
    ''' number is not.
    ''' </summary>
    <DispId(65)> ReadOnly Property DesignCompositeColumn() As cDesignCompositeColumn
    ''' <summary>
    ''' Numbering picks up again at 19 here, so DesignSteel at 18 and EditArea at 19 stay
    ''' consecutive even though DesignCompositeColumn sits between them.
    ''' </summary>
    <DispId(19)> ReadOnly Property EditArea() As cEditArea
    <DispId(20)> ReadOnly Property EditFrame() As cEditFrame
    <DispId(21)> ReadOnly Property EditGeneral() As cEditGeneral
    <DispId(22)> ReadOnly Property EditPoint() As cEditPoint
    <DispId(23)> ReadOnly Property EditSolid() As cEditSolid
    <DispId(24)> ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults
    <DispId(25)> ReadOnly Property File() As cFile
    <DispId(26)> ReadOnly Property FrameObj() As cFrameObj
    <DispId(27)> ReadOnly Property Func() As cFunction
    <DispId(28)> ReadOnly Property GDispl() As cGenDispl
    <DispId(29)> ReadOnly Property GenRefLine() As cGenRefLine
    <DispId(30)> ReadOnly Property GroupDef() As cGroup
    <DispId(31)> ReadOnly Property LinkObj() As cLinkObj
    <DispId(32)> ReadOnly Property LoadCases() As cLoadCases
    <DispId(33)> ReadOnly Property LoadPatterns() As cLoadPatterns
    <DispId(34)> ReadOnly Property MassSource() As cMassSource
    <DispId(35)> ReadOnly Property NamedAssign() As cNamedAssign
    <DispId(36)> ReadOnly Property NamedDisplay() As cNamedDisplay
    <DispId(37)> ReadOnly Property NamedSet() As cNamedSet
    <DispId(38)> ReadOnly Property Options() As cOptions
    <DispId(39)> ReadOnly Property PatternDef() As cPattern
    <DispId(40)> ReadOnly Property PointElm() As cPointElm
    <DispId(41)> ReadOnly Property PointObj() As cPointObj
    <DispId(42)> ReadOnly Property PropArea() As cPropArea
    ''' <summary>
    ''' PropCable is declared beside PropArea yet carries 66, the highest number in the interface.
    ''' </summary>
    <DispId(66)> ReadOnly Property PropCable() As cPropCable
    <DispId(43)> ReadOnly Property PropFrame() As cPropFrame
    <DispId(44)> ReadOnly Property PropMaterial() As cPropMaterial
    ''' <summary>
    ''' PropLink, PropRebar, PropSolid and PropTendon take 61 to 64, numbered after the methods that
    ''' end at 60. From here on, declaration order and DispId order differ.
    ''' </summary>
    <DispId(61)> ReadOnly Property PropLink() As cPropLink
    <DispId(62)> ReadOnly Property PropRebar() As cPropRebar
    <DispId(63)> ReadOnly Property PropSolid() As cPropSolid
    <DispId(64)> ReadOnly Property PropTendon() As cPropTendon
    <DispId(45)> ReadOnly Property RespCombo() As cCombo
    <DispId(46)> ReadOnly Property Results() As cAnalysisResults
    <DispId(47)> ReadOnly Property Scheduler() As cScheduler
    <DispId(48)> ReadOnly Property SectionCut() As cSectionCut
    <DispId(49)> ReadOnly Property SelectObj() As cSelect
    <DispId(50)> ReadOnly Property SolidElm() As cSolidElm
    <DispId(51)> ReadOnly Property SolidObj() As cSolidObj
    <DispId(52)> ReadOnly Property TendonObj() As cTendonObj
    <DispId(53)> ReadOnly Property View() As cView
    ''' <summary>
    ''' The default kip_in_F is written into the calling code when it compiles. A caller holding a
    ''' cSapModel gets this default, not whatever default the program's own method declares.
    ''' </summary>
    <DispId(54)> Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer
    ''' <summary>
    ''' Units come back from the program on every call, because nothing in the wrapper stores a unit
    ''' value.
    ''' </summary>
    <DispId(55)> Function GetDatabaseUnits() As eUnits
    <DispId(56)> Function GetPresentUnits() As eUnits
    ''' <summary>
    ''' The Integer result is the program's return code, handed back as it is. A following
    ''' GetPresentUnits sees the change only because it asks the program again.
    ''' </summary>
    <DispId(57)> Function SetPresentUnits(ByVal Units As eUnits) As Integer
    ''' <summary>
    ''' MergeTol is ByRef: the program writes the tolerance into the caller's variable, and the
    ''' Integer result is the program's return code.
    ''' </summary>
    <DispId(58)> Function GetMergeTol(ByRef MergeTol As Double) As Integer
    ''' <summary>
    ''' IncludePath defaults to True, so a call without an argument asks for the name together with
    ''' its folder.
    ''' </summary>
    <DispId(59)> Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String
    <DispId(60)> Function GetModelFilepath() As String
End Interface

''' <summary>
''' Passes each cSapModel call on to the program's model. Each part wrapper is built on first read from
''' the program's matching part, like the other wrappers of this library.
''' </summary>
Friend Class wSapModel
    Inherits cWrapper(Of cSapModel)
    Implements cSapModel

    ''' <summary>
    ''' The version handed in goes only to the base wrapper. The part wrappers built below are each
    ''' given OAPIVersionNumberGUI instead.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Each m_ field stays Nothing until its property is first read. It then holds the one wrapper
    ''' returned on every later read. No code here clears it, so the wrapper lives as long as this
    ''' wSapModel.
    ''' </summary>
    Private m_Analyze As wAnalyze
    ''' <summary>
    ''' The property is Private but implements cSapModel.Analyze, so it can be reached only through
    ''' a cSapModel reference.
    ''' </summary>
    Private ReadOnly Property Analyze() As cAnalyze Implements cSapModel.Analyze
        Get
            ' On the first read, the program's Analyze part is fetched through SafeProp and
            ' wrapped. Later reads skip this line, so the program's property is read once per
            ' wSapModel, and the wrapper keeps the part it got at that time.
            If m_Analyze Is Nothing Then m_Analyze = New wAnalyze(SafeProp(Function(t As cSapModel) t.Analyze), OAPIVersionNumberGUI)
            Return m_Analyze
        End Get
    End Property

    Private m_AreaObj As wAreaObj
    Private ReadOnly Property AreaObj() As cAreaObj Implements cSapModel.AreaObj
        Get
            ' AreaObj follows the same first-read pattern: wAreaObj is built once from the
            ' program's AreaObj part with the GUI version number.
            If m_AreaObj Is Nothing Then m_AreaObj = New wAreaObj(SafeProp(Function(t As cSapModel) t.AreaObj), OAPIVersionNumberGUI)
            Return m_AreaObj
        End Get
    End Property

    Private m_BridgeAdvancedSubstr As wBridgeAdvancedSubstr
    Private ReadOnly Property BridgeAdvancedSubstr() As cBridgeAdvancedSubstr Implements cSapModel.BridgeAdvancedSubstr
        Get
            ' The substructure wrapper has its own field, separate from the superstructure one
            ' below, so reading one part never builds the other.
            If m_BridgeAdvancedSubstr Is Nothing Then m_BridgeAdvancedSubstr = New wBridgeAdvancedSubstr(SafeProp(Function(t As cSapModel) t.BridgeAdvancedSubstr), OAPIVersionNumberGUI)
            Return m_BridgeAdvancedSubstr
        End Get
    End Property

    Private m_BridgeAdvancedSuper As wBridgeAdvancedSuper
    Private ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper Implements cSapModel.BridgeAdvancedSuper
        Get
            ' BridgeAdvancedSuper is cached in its own field and fetched from its own program
            ' property. It shares no state with BridgeAdvancedSubstr.
            If m_BridgeAdvancedSuper Is Nothing Then m_BridgeAdvancedSuper = New wBridgeAdvancedSuper(SafeProp(Function(t As cSapModel) t.BridgeAdvancedSuper), OAPIVersionNumberGUI)
            Return m_BridgeAdvancedSuper
        End Get
    End Property

    Private m_BridgeDesign As wBridgeDesign
    Private ReadOnly Property BridgeDesign() As cBridgeDesign Implements cSapModel.BridgeDesign
        Get
            ' BridgeDesign builds wBridgeDesign on first read, in the same way as the parts above.
            If m_BridgeDesign Is Nothing Then m_BridgeDesign = New wBridgeDesign(SafeProp(Function(t As cSapModel) t.BridgeDesign), OAPIVersionNumberGUI)
            Return m_BridgeDesign
        End Get
    End Property

    Private m_BridgeModeler As wBridgeModeler
    Private ReadOnly Property BridgeModeler() As cBridgeModeler Implements cSapModel.BridgeModeler
        Get
            ' BridgeModeler and BridgeModeler_1 are separate members with DispIds 6 and 7. Each
            ' reads its own program property into its own wrapper.
            If m_BridgeModeler Is Nothing Then m_BridgeModeler = New wBridgeModeler(SafeProp(Function(t As cSapModel) t.BridgeModeler), OAPIVersionNumberGUI)
            Return m_BridgeModeler
        End Get
    End Property

    Private m_BridgeModeler_1 As wBridgeModeler_1
    Private ReadOnly Property BridgeModeler_1() As cBridgeModeler_1 Implements cSapModel.BridgeModeler_1
        Get
            ' BridgeModeler_1 is built from the program's BridgeModeler_1 property, not from
            ' BridgeModeler, so the two cached wrappers never share an inner part.
            If m_BridgeModeler_1 Is Nothing Then m_BridgeModeler_1 = New wBridgeModeler_1(SafeProp(Function(t As cSapModel) t.BridgeModeler_1), OAPIVersionNumberGUI)
            Return m_BridgeModeler_1
        End Get
    End Property

    Private m_BridgeObj As wBridge
    Private ReadOnly Property BridgeObj() As cBridge Implements cSapModel.BridgeObj
        Get
            ' The program's BridgeObj part is wrapped in wBridge, matching the cBridge type that
            ' the interface declares for this member.
            If m_BridgeObj Is Nothing Then m_BridgeObj = New wBridge(SafeProp(Function(t As cSapModel) t.BridgeObj), OAPIVersionNumberGUI)
            Return m_BridgeObj
        End Get
    End Property

    Private m_CableObj As wCableObj
    Private ReadOnly Property CableObj() As cCableObj Implements cSapModel.CableObj
        Get
            ' CableObj builds wCableObj on first read and returns the cached one afterwards.
            If m_CableObj Is Nothing Then m_CableObj = New wCableObj(SafeProp(Function(t As cSapModel) t.CableObj), OAPIVersionNumberGUI)
            Return m_CableObj
        End Get
    End Property

    Private m_ConstraintDef As wConstraint
    Private ReadOnly Property ConstraintDef() As cConstraint Implements cSapModel.ConstraintDef
        Get
            ' ConstraintDef maps to cConstraint and is wrapped in wConstraint; the wrapper name
            ' follows the type, not the property.
            If m_ConstraintDef Is Nothing Then m_ConstraintDef = New wConstraint(SafeProp(Function(t As cSapModel) t.ConstraintDef), OAPIVersionNumberGUI)
            Return m_ConstraintDef
        End Get
    End Property

    Private m_CoordSys As wCoordSys
    Private ReadOnly Property CoordSys() As cCoordSys Implements cSapModel.CoordSys
        Get
            ' CoordSys builds wCoordSys once, from the program's CoordSys part.
            If m_CoordSys Is Nothing Then m_CoordSys = New wCoordSys(SafeProp(Function(t As cSapModel) t.CoordSys), OAPIVersionNumberGUI)
            Return m_CoordSys
        End Get
    End Property

    Private m_DatabaseTables As wDatabaseTables
    Private ReadOnly Property DatabaseTables() As cDatabaseTables Implements cSapModel.DatabaseTables
        Get
            ' DatabaseTables builds wDatabaseTables once and reuses it on every later read.
            If m_DatabaseTables Is Nothing Then m_DatabaseTables = New wDatabaseTables(SafeProp(Function(t As cSapModel) t.DatabaseTables), OAPIVersionNumberGUI)
            Return m_DatabaseTables
        End Get
    End Property

    Private m_DesignAluminum As SAP2000v20.wDesignAluminum
    Private ReadOnly Property DesignAluminum() As cDesignAluminum Implements cSapModel.DesignAluminum
        Get
            ' This is the first of the ten parts built from the SAP2000v20 namespace. Its
            ' constructor takes only the inner part and no version number, and the field is typed
            ' as that wrapper.
            If m_DesignAluminum Is Nothing Then m_DesignAluminum = New SAP2000v20.wDesignAluminum(SafeProp(Function(t As cSapModel) t.DesignAluminum))
            Return m_DesignAluminum
        End Get
    End Property

    Private m_DesignColdFormed As SAP2000v20.wDesignColdFormed
    Private ReadOnly Property DesignColdFormed() As cDesignColdFormed Implements cSapModel.DesignColdFormed
        Get
            ' DesignColdFormed also comes from SAP2000v20 with the one-argument constructor, so no
            ' version number reaches it from here.
            If m_DesignColdFormed Is Nothing Then m_DesignColdFormed = New SAP2000v20.wDesignColdFormed(SafeProp(Function(t As cSapModel) t.DesignColdFormed))
            Return m_DesignColdFormed
        End Get
    End Property

    Private m_DesignConcrete As wDesignConcrete
    Private ReadOnly Property DesignConcrete() As cDesignConcrete Implements cSapModel.DesignConcrete
        Get
            ' DesignConcrete is back to this library's own wrapper and gets the GUI version
            ' number.
            If m_DesignConcrete Is Nothing Then m_DesignConcrete = New wDesignConcrete(SafeProp(Function(t As cSapModel) t.DesignConcrete), OAPIVersionNumberGUI)
            Return m_DesignConcrete
        End Get
    End Property

    Private m_DesignConcreteShell As wDesignConcreteShell
    Private ReadOnly Property DesignConcreteShell() As cDesignConcreteShell Implements cSapModel.DesignConcreteShell
        Get
            ' DesignConcreteShell has its own wrapper and field, separate from DesignConcrete.
            If m_DesignConcreteShell Is Nothing Then m_DesignConcreteShell = New wDesignConcreteShell(SafeProp(Function(t As cSapModel) t.DesignConcreteShell), OAPIVersionNumberGUI)
            Return m_DesignConcreteShell
        End Get
    End Property

    Private m_DesignResults As wDesignResults
    Private ReadOnly Property DesignResults() As cDesignResults Implements cSapModel.DesignResults
        Get
            ' DesignResults builds wDesignResults on first read.
            If m_DesignResults Is Nothing Then m_DesignResults = New wDesignResults(SafeProp(Function(t As cSapModel) t.DesignResults), OAPIVersionNumberGUI)
            Return m_DesignResults
        End Get
    End Property

    Private m_DesignSteel As wDesignSteel
    Private ReadOnly Property DesignSteel() As cDesignSteel Implements cSapModel.DesignSteel
        Get
            ' DesignSteel builds wDesignSteel once, with the GUI version number.
            If m_DesignSteel Is Nothing Then m_DesignSteel = New wDesignSteel(SafeProp(Function(t As cSapModel) t.DesignSteel), OAPIVersionNumberGUI)
            Return m_DesignSteel
        End Get
    End Property

    Private m_DesignCompositeColumn As wDesignCompositeColumn
    Private ReadOnly Property DesignCompositeColumn() As cDesignCompositeColumn Implements cSapModel.DesignCompositeColumn
        Get
            ' DesignCompositeColumn is built like the others, from the wDesignCompositeColumn
            ' class at the end of this file, which builds its own code parts on first read in the
            ' same way.
            If m_DesignCompositeColumn Is Nothing Then m_DesignCompositeColumn = New wDesignCompositeColumn(SafeProp(Function(t As cSapModel) t.DesignCompositeColumn), OAPIVersionNumberGUI)
            Return m_DesignCompositeColumn
        End Get
    End Property

    Private m_EditArea As wEditArea
    Private ReadOnly Property EditArea() As cEditArea Implements cSapModel.EditArea
        Get
            ' EditArea builds wEditArea on first read.
            If m_EditArea Is Nothing Then m_EditArea = New wEditArea(SafeProp(Function(t As cSapModel) t.EditArea), OAPIVersionNumberGUI)
            Return m_EditArea
        End Get
    End Property

    Private m_EditFrame As wEditFrame
    Private ReadOnly Property EditFrame() As cEditFrame Implements cSapModel.EditFrame
        Get
            ' EditFrame builds wEditFrame on first read.
            If m_EditFrame Is Nothing Then m_EditFrame = New wEditFrame(SafeProp(Function(t As cSapModel) t.EditFrame), OAPIVersionNumberGUI)
            Return m_EditFrame
        End Get
    End Property

    Private m_EditGeneral As wEditGeneral
    Private ReadOnly Property EditGeneral() As cEditGeneral Implements cSapModel.EditGeneral
        Get
            ' EditGeneral builds wEditGeneral on first read.
            If m_EditGeneral Is Nothing Then m_EditGeneral = New wEditGeneral(SafeProp(Function(t As cSapModel) t.EditGeneral), OAPIVersionNumberGUI)
            Return m_EditGeneral
        End Get
    End Property

    Private m_EditPoint As wEditPoint
    Private ReadOnly Property EditPoint() As cEditPoint Implements cSapModel.EditPoint
        Get
            ' EditPoint builds wEditPoint on first read.
            If m_EditPoint Is Nothing Then m_EditPoint = New wEditPoint(SafeProp(Function(t As cSapModel) t.EditPoint), OAPIVersionNumberGUI)
            Return m_EditPoint
        End Get
    End Property

    Private m_EditSolid As wEditSolid
    Private ReadOnly Property EditSolid() As cEditSolid Implements cSapModel.EditSolid
        Get
            ' EditSolid builds wEditSolid once and keeps it for later reads.
            If m_EditSolid Is Nothing Then m_EditSolid = New wEditSolid(SafeProp(Function(t As cSapModel) t.EditSolid), OAPIVersionNumberGUI)
            Return m_EditSolid
        End Get
    End Property

    Private m_ExternalAnalysisResults As wExternalAnalysisResults
    Private ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults Implements cSapModel.ExternalAnalysisResults
        Get
            ' ExternalAnalysisResults builds its wrapper once, from the program's part of the same
            ' name.
            If m_ExternalAnalysisResults Is Nothing Then m_ExternalAnalysisResults = New wExternalAnalysisResults(SafeProp(Function(t As cSapModel) t.ExternalAnalysisResults), OAPIVersionNumberGUI)
            Return m_ExternalAnalysisResults
        End Get
    End Property

    Private m_File As wFile
    Private ReadOnly Property File() As cFile Implements cSapModel.File
        Get
            ' File builds wFile on first read with the GUI version number.
            If m_File Is Nothing Then m_File = New wFile(SafeProp(Function(t As cSapModel) t.File), OAPIVersionNumberGUI)
            Return m_File
        End Get
    End Property

    Private m_FrameObj As SAP2000v20.wFrameObj
    Private ReadOnly Property FrameObj() As cFrameObj Implements cSapModel.FrameObj
        Get
            ' FrameObj comes from SAP2000v20 with only the inner part passed in. The field type is
            ' the SAP2000v20 wrapper, so a wrapper from this library could not be stored here.
            If m_FrameObj Is Nothing Then m_FrameObj = New SAP2000v20.wFrameObj(SafeProp(Function(t As cSapModel) t.FrameObj))
            Return m_FrameObj
        End Get
    End Property

    Private m_Func As wFunction
    Private ReadOnly Property Func() As cFunction Implements cSapModel.Func
        Get
            ' The Func property returns cFunction and is wrapped in wFunction; the type name and
            ' the property name differ.
            If m_Func Is Nothing Then m_Func = New wFunction(SafeProp(Function(t As cSapModel) t.Func), OAPIVersionNumberGUI)
            Return m_Func
        End Get
    End Property

    Private m_GDispl As wGenDispl
    Private ReadOnly Property GDispl() As cGenDispl Implements cSapModel.GDispl
        Get
            ' GDispl returns cGenDispl and is wrapped in wGenDispl.
            If m_GDispl Is Nothing Then m_GDispl = New wGenDispl(SafeProp(Function(t As cSapModel) t.GDispl), OAPIVersionNumberGUI)
            Return m_GDispl
        End Get
    End Property

    Private m_GenRefLine As wGenRefLine
    Private ReadOnly Property GenRefLine() As cGenRefLine Implements cSapModel.GenRefLine
        Get
            ' GenRefLine builds wGenRefLine once.
            If m_GenRefLine Is Nothing Then m_GenRefLine = New wGenRefLine(SafeProp(Function(t As cSapModel) t.GenRefLine), OAPIVersionNumberGUI)
            Return m_GenRefLine
        End Get
    End Property

    Private m_GroupDef As wGroup
    Private ReadOnly Property GroupDef() As cGroup Implements cSapModel.GroupDef
        Get
            ' GroupDef returns cGroup and is wrapped in wGroup.
            If m_GroupDef Is Nothing Then m_GroupDef = New wGroup(SafeProp(Function(t As cSapModel) t.GroupDef), OAPIVersionNumberGUI)
            Return m_GroupDef
        End Get
    End Property

    Private m_LinkObj As wLinkObj
    Private ReadOnly Property LinkObj() As cLinkObj Implements cSapModel.LinkObj
        Get
            ' LinkObj builds wLinkObj on first read.
            If m_LinkObj Is Nothing Then m_LinkObj = New wLinkObj(SafeProp(Function(t As cSapModel) t.LinkObj), OAPIVersionNumberGUI)
            Return m_LinkObj
        End Get
    End Property

    Private m_LoadCases As wLoadCases
    Private ReadOnly Property LoadCases() As cLoadCases Implements cSapModel.LoadCases
        Get
            ' LoadCases builds wLoadCases on first read.
            If m_LoadCases Is Nothing Then m_LoadCases = New wLoadCases(SafeProp(Function(t As cSapModel) t.LoadCases), OAPIVersionNumberGUI)
            Return m_LoadCases
        End Get
    End Property

    Private m_LoadPatterns As wLoadPatterns
    Private ReadOnly Property LoadPatterns() As cLoadPatterns Implements cSapModel.LoadPatterns
        Get
            ' LoadPatterns builds wLoadPatterns on first read. It is a separate member from
            ' PatternDef further down.
            If m_LoadPatterns Is Nothing Then m_LoadPatterns = New wLoadPatterns(SafeProp(Function(t As cSapModel) t.LoadPatterns), OAPIVersionNumberGUI)
            Return m_LoadPatterns
        End Get
    End Property

    Private m_MassSource As wMassSource
    Private ReadOnly Property MassSource() As cMassSource Implements cSapModel.MassSource
        Get
            ' MassSource builds wMassSource once.
            If m_MassSource Is Nothing Then m_MassSource = New wMassSource(SafeProp(Function(t As cSapModel) t.MassSource), OAPIVersionNumberGUI)
            Return m_MassSource
        End Get
    End Property

    Private m_NamedAssign As wNamedAssign
    Private ReadOnly Property NamedAssign() As cNamedAssign Implements cSapModel.NamedAssign
        Get
            ' NamedAssign builds wNamedAssign once.
            If m_NamedAssign Is Nothing Then m_NamedAssign = New wNamedAssign(SafeProp(Function(t As cSapModel) t.NamedAssign), OAPIVersionNumberGUI)
            Return m_NamedAssign
        End Get
    End Property

    Private m_NamedDisplay As wNamedDisplay
    Private ReadOnly Property NamedDisplay() As cNamedDisplay Implements cSapModel.NamedDisplay
        Get
            ' NamedDisplay builds wNamedDisplay once.
            If m_NamedDisplay Is Nothing Then m_NamedDisplay = New wNamedDisplay(SafeProp(Function(t As cSapModel) t.NamedDisplay), OAPIVersionNumberGUI)
            Return m_NamedDisplay
        End Get
    End Property

    Private m_NamedSet As wNamedSet
    Private ReadOnly Property NamedSet() As cNamedSet Implements cSapModel.NamedSet
        Get
            ' NamedSet builds wNamedSet once.
            If m_NamedSet Is Nothing Then m_NamedSet = New wNamedSet(SafeProp(Function(t As cSapModel) t.NamedSet), OAPIVersionNumberGUI)
            Return m_NamedSet
        End Get
    End Property

    Private m_Options As wOptions
    Private ReadOnly Property Options() As cOptions Implements cSapModel.Options
        Get
            ' Options builds wOptions on first read.
            If m_Options Is Nothing Then m_Options = New wOptions(SafeProp(Function(t As cSapModel) t.Options), OAPIVersionNumberGUI)
            Return m_Options
        End Get
    End Property

    Private m_PatternDef As wPattern
    Private ReadOnly Property PatternDef() As cPattern Implements cSapModel.PatternDef
        Get
            ' PatternDef returns cPattern and is wrapped in wPattern, separate from the
            ' LoadPatterns wrapper.
            If m_PatternDef Is Nothing Then m_PatternDef = New wPattern(SafeProp(Function(t As cSapModel) t.PatternDef), OAPIVersionNumberGUI)
            Return m_PatternDef
        End Get
    End Property

    Private m_PointElm As SAP2000v20.wPointElm
    Private ReadOnly Property PointElm() As cPointElm Implements cSapModel.PointElm
        Get
            ' PointElm comes from SAP2000v20 and takes no version number.
            If m_PointElm Is Nothing Then m_PointElm = New SAP2000v20.wPointElm(SafeProp(Function(t As cSapModel) t.PointElm))
            Return m_PointElm
        End Get
    End Property

    Private m_PointObj As SAP2000v20.wPointObj
    Private ReadOnly Property PointObj() As cPointObj Implements cSapModel.PointObj
        Get
            ' PointObj also comes from SAP2000v20 with the single-argument constructor.
            If m_PointObj Is Nothing Then m_PointObj = New SAP2000v20.wPointObj(SafeProp(Function(t As cSapModel) t.PointObj))
            Return m_PointObj
        End Get
    End Property

    Private m_PropArea As wPropArea
    Private ReadOnly Property PropArea() As cPropArea Implements cSapModel.PropArea
        Get
            ' PropArea builds wPropArea on first read.
            If m_PropArea Is Nothing Then m_PropArea = New wPropArea(SafeProp(Function(t As cSapModel) t.PropArea), OAPIVersionNumberGUI)
            Return m_PropArea
        End Get
    End Property

    Private m_PropCable As wPropCable
    Private ReadOnly Property PropCable() As cPropCable Implements cSapModel.PropCable
        Get
            ' PropCable, DispId 66, builds wPropCable in the same way as the properties around it.
            If m_PropCable Is Nothing Then m_PropCable = New wPropCable(SafeProp(Function(t As cSapModel) t.PropCable), OAPIVersionNumberGUI)
            Return m_PropCable
        End Get
    End Property

    Private m_PropFrame As wPropFrame
    Private ReadOnly Property PropFrame() As cPropFrame Implements cSapModel.PropFrame
        Get
            ' PropFrame builds wPropFrame on first read.
            If m_PropFrame Is Nothing Then m_PropFrame = New wPropFrame(SafeProp(Function(t As cSapModel) t.PropFrame), OAPIVersionNumberGUI)
            Return m_PropFrame
        End Get
    End Property

    Private m_PropMaterial As wPropMaterial
    Private ReadOnly Property PropMaterial() As cPropMaterial Implements cSapModel.PropMaterial
        Get
            ' PropMaterial builds wPropMaterial on first read.
            If m_PropMaterial Is Nothing Then m_PropMaterial = New wPropMaterial(SafeProp(Function(t As cSapModel) t.PropMaterial), OAPIVersionNumberGUI)
            Return m_PropMaterial
        End Get
    End Property

    Private m_PropLink As wPropLink
    Private ReadOnly Property PropLink() As cPropLink Implements cSapModel.PropLink
        Get
            ' PropLink, DispId 61, builds wPropLink on first read.
            If m_PropLink Is Nothing Then m_PropLink = New wPropLink(SafeProp(Function(t As cSapModel) t.PropLink), OAPIVersionNumberGUI)
            Return m_PropLink
        End Get
    End Property

    Private m_PropRebar As wPropRebar
    Private ReadOnly Property PropRebar() As cPropRebar Implements cSapModel.PropRebar
        Get
            ' PropRebar builds wPropRebar on first read.
            If m_PropRebar Is Nothing Then m_PropRebar = New wPropRebar(SafeProp(Function(t As cSapModel) t.PropRebar), OAPIVersionNumberGUI)
            Return m_PropRebar
        End Get
    End Property

    Private m_PropSolid As wPropSolid
    Private ReadOnly Property PropSolid() As cPropSolid Implements cSapModel.PropSolid
        Get
            ' PropSolid builds wPropSolid on first read.
            If m_PropSolid Is Nothing Then m_PropSolid = New wPropSolid(SafeProp(Function(t As cSapModel) t.PropSolid), OAPIVersionNumberGUI)
            Return m_PropSolid
        End Get
    End Property

    Private m_PropTendon As wPropTendon
    Private ReadOnly Property PropTendon() As cPropTendon Implements cSapModel.PropTendon
        Get
            ' PropTendon builds wPropTendon on first read.
            If m_PropTendon Is Nothing Then m_PropTendon = New wPropTendon(SafeProp(Function(t As cSapModel) t.PropTendon), OAPIVersionNumberGUI)
            Return m_PropTendon
        End Get
    End Property

    Private m_RespCombo As wCombo
    Private ReadOnly Property RespCombo() As cCombo Implements cSapModel.RespCombo
        Get
            ' RespCombo returns cCombo and is wrapped in wCombo.
            If m_RespCombo Is Nothing Then m_RespCombo = New wCombo(SafeProp(Function(t As cSapModel) t.RespCombo), OAPIVersionNumberGUI)
            Return m_RespCombo
        End Get
    End Property

    Private m_Results As wAnalysisResults
    Private ReadOnly Property Results() As cAnalysisResults Implements cSapModel.Results
        Get
            ' Results returns cAnalysisResults and is wrapped in wAnalysisResults, separate from
            ' the DesignResults wrapper.
            If m_Results Is Nothing Then m_Results = New wAnalysisResults(SafeProp(Function(t As cSapModel) t.Results), OAPIVersionNumberGUI)
            Return m_Results
        End Get
    End Property

    Private m_Scheduler As wScheduler
    Private ReadOnly Property Scheduler() As cScheduler Implements cSapModel.Scheduler
        Get
            ' Scheduler builds wScheduler on first read.
            If m_Scheduler Is Nothing Then m_Scheduler = New wScheduler(SafeProp(Function(t As cSapModel) t.Scheduler), OAPIVersionNumberGUI)
            Return m_Scheduler
        End Get
    End Property

    Private m_SectionCut As wSectionCut
    Private ReadOnly Property SectionCut() As cSectionCut Implements cSapModel.SectionCut
        Get
            ' SectionCut builds wSectionCut on first read.
            If m_SectionCut Is Nothing Then m_SectionCut = New wSectionCut(SafeProp(Function(t As cSapModel) t.SectionCut), OAPIVersionNumberGUI)
            Return m_SectionCut
        End Get
    End Property

    Private m_SelectObj As SAP2000v20.wSelect
    Private ReadOnly Property SelectObj() As cSelect Implements cSapModel.SelectObj
        Get
            ' SelectObj returns cSelect and is wrapped in SAP2000v20.wSelect, one of the
            ' one-argument builds.
            If m_SelectObj Is Nothing Then m_SelectObj = New SAP2000v20.wSelect(SafeProp(Function(t As cSapModel) t.SelectObj))
            Return m_SelectObj
        End Get
    End Property

    Private m_SolidElm As SAP2000v20.wSolidElm
    Private ReadOnly Property SolidElm() As cSolidElm Implements cSapModel.SolidElm
        Get
            ' SolidElm comes from SAP2000v20 and takes no version number.
            If m_SolidElm Is Nothing Then m_SolidElm = New SAP2000v20.wSolidElm(SafeProp(Function(t As cSapModel) t.SolidElm))
            Return m_SolidElm
        End Get
    End Property

    Private m_SolidObj As SAP2000v20.wSolidObj
    Private ReadOnly Property SolidObj() As cSolidObj Implements cSapModel.SolidObj
        Get
            ' SolidObj comes from SAP2000v20 and takes no version number.
            If m_SolidObj Is Nothing Then m_SolidObj = New SAP2000v20.wSolidObj(SafeProp(Function(t As cSapModel) t.SolidObj))
            Return m_SolidObj
        End Get
    End Property

    Private m_TendonObj As SAP2000v20.wTendonObj
    Private ReadOnly Property TendonObj() As cTendonObj Implements cSapModel.TendonObj
        Get
            ' TendonObj comes from SAP2000v20, although PropTendon above uses this library's
            ' wrapper.
            If m_TendonObj Is Nothing Then m_TendonObj = New SAP2000v20.wTendonObj(SafeProp(Function(t As cSapModel) t.TendonObj))
            Return m_TendonObj
        End Get
    End Property

    Private m_View As SAP2000v20.wView
    Private ReadOnly Property View() As cView Implements cSapModel.View
        Get
            ' View is the last of the ten SAP2000v20 parts.
            If m_View Is Nothing Then m_View = New SAP2000v20.wView(SafeProp(Function(t As cSapModel) t.View))
            Return m_View
        End Get
    End Property

    Private Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer Implements cSapModel.InitializeNewModel
        ' Units is always passed on, so when the caller leaves it out the program receives
        ' kip_in_F rather than falling back on a default of its own.
        Return ObjInner.InitializeNewModel(Units)
    End Function

    Private Function GetDatabaseUnits() As eUnits Implements cSapModel.GetDatabaseUnits
        ' Unlike the part properties, the methods from here down cache nothing: each call reaches
        ' the program and returns its answer unchanged.
        Return ObjInner.GetDatabaseUnits()
    End Function

    Private Function GetPresentUnits() As eUnits Implements cSapModel.GetPresentUnits
        ' GetPresentUnits asks the program every time, so it reflects any SetPresentUnits made
        ' through this wrapper or elsewhere.
        Return ObjInner.GetPresentUnits()
    End Function

    Private Function SetPresentUnits(ByVal Units As eUnits) As Integer Implements cSapModel.SetPresentUnits
        ' The program's return code for the unit change is returned without being checked.
        Return ObjInner.SetPresentUnits(Units)
    End Function

    Private Function GetMergeTol(ByRef MergeTol As Double) As Integer Implements cSapModel.GetMergeTol
        ' The caller's MergeTol variable is passed by reference, so the program's value lands
        ' directly in it.
        Return ObjInner.GetMergeTol(MergeTol)
    End Function

    Private Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String Implements cSapModel.GetModelFilename
        ' IncludePath is always passed on, so the program never falls back on a default of its own
        ' for it.
        Return ObjInner.GetModelFilename(IncludePath)
    End Function

    Private Function GetModelFilepath() As String Implements cSapModel.GetModelFilepath
        ' The model's path comes straight from the program on each call.
        Return ObjInner.GetModelFilepath()
    End Function

End Class

''' <summary>
''' Composite column design: hands out the part's composite column codes (written from their
''' wrappers, since no file declares it).
''' </summary>
Public Interface cDesignCompositeColumn
    ''' <summary>
    ''' The five code members take DispIds 1 to 5 in declaration order. As in cSapModel, the
    ''' numbers, not the order, are what late-bound callers depend on.
    ''' </summary>
    <DispId(1)> ReadOnly Property AISC360_22() As cDCompColAISC360_22
    <DispId(2)> ReadOnly Property CSAS16_19() As cDCompColCSAS16_19
    <DispId(3)> ReadOnly Property CSAS16_24() As cDCompColCSAS16_24
    <DispId(4)> ReadOnly Property Eurocode_4_2004() As cDCompColEurocode_4_2004
    <DispId(5)> ReadOnly Property IS11384_2022() As cDCompColIS11384_2022
End Interface

''' <summary>
''' Passes cDesignCompositeColumn on to the program's composite column design; each code wrapper is
''' built on first read.
''' </summary>
Friend Class wDesignCompositeColumn
    Inherits cWrapper(Of cDesignCompositeColumn)
    Implements cDesignCompositeColumn

    ''' <summary>
    ''' As in wSapModel, the version goes only to the base wrapper; each code wrapper below is given
    ''' OAPIVersionNumberGUI.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private m_AISC360_22 As wDCompColAISC360_22
    Private ReadOnly Property AISC360_22() As cDCompColAISC360_22 Implements cDesignCompositeColumn.AISC360_22
        Get
            ' The AISC360_22 code wrapper is built on first read, from the program's matching
            ' property fetched through SafeProp, and cached for later reads.
            If m_AISC360_22 Is Nothing Then m_AISC360_22 = New wDCompColAISC360_22(SafeProp(Function(t As cDesignCompositeColumn) t.AISC360_22), OAPIVersionNumberGUI)
            Return m_AISC360_22
        End Get
    End Property

    Private m_CSAS16_19 As wDCompColCSAS16_19
    Private ReadOnly Property CSAS16_19() As cDCompColCSAS16_19 Implements cDesignCompositeColumn.CSAS16_19
        Get
            ' CSAS16_19 and CSAS16_24 are separate members with separate wrappers and fields, so
            ' reading one never builds the other.
            If m_CSAS16_19 Is Nothing Then m_CSAS16_19 = New wDCompColCSAS16_19(SafeProp(Function(t As cDesignCompositeColumn) t.CSAS16_19), OAPIVersionNumberGUI)
            Return m_CSAS16_19
        End Get
    End Property

    Private m_CSAS16_24 As wDCompColCSAS16_24
    Private ReadOnly Property CSAS16_24() As cDCompColCSAS16_24 Implements cDesignCompositeColumn.CSAS16_24
        Get
            ' CSAS16_24 builds wDCompColCSAS16_24 once.
            If m_CSAS16_24 Is Nothing Then m_CSAS16_24 = New wDCompColCSAS16_24(SafeProp(Function(t As cDesignCompositeColumn) t.CSAS16_24), OAPIVersionNumberGUI)
            Return m_CSAS16_24
        End Get
    End Property

    Private m_Eurocode_4_2004 As wDCompColEurocode_4_2004
    Private ReadOnly Property Eurocode_4_2004() As cDCompColEurocode_4_2004 Implements cDesignCompositeColumn.Eurocode_4_2004
        Get
            ' Eurocode_4_2004 builds its wrapper once and returns it on every later read.
            If m_Eurocode_4_2004 Is Nothing Then m_Eurocode_4_2004 = New wDCompColEurocode_4_2004(SafeProp(Function(t As cDesignCompositeColumn) t.Eurocode_4_2004), OAPIVersionNumberGUI)
            Return m_Eurocode_4_2004
        End Get
    End Property

    Private m_IS11384_2022 As wDCompColIS11384_2022
    Private ReadOnly Property IS11384_2022() As cDCompColIS11384_2022 Implements cDesignCompositeColumn.IS11384_2022
        Get
            ' IS11384_2022 builds its wrapper once, in the same way as the other four codes.
            If m_IS11384_2022 Is Nothing Then m_IS11384_2022 = New wDCompColIS11384_2022(SafeProp(Function(t As cDesignCompositeColumn) t.IS11384_2022), OAPIVersionNumberGUI)
            Return m_IS11384_2022
        End Get
    End Property
End Class
