Option Strict Off
Option Explicit On

''' <summary>
''' The API root: the model of the running program. Each property hands out one part of the model
''' (the objects that the w* wrappers of this library pass calls on to); the functions are the
''' model-wide calls that client programs make. Written from the callers, since no file declares it.
''' </summary>
Public Interface cSapModel
    ''' <summary>
    ''' Late-bound COM clients call each member by the number in its DispId, not by its name or its
    ''' place in this list. Renumbering a member therefore breaks any client that dispatches by
    ''' number, even when the interface still compiles.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(1)> ReadOnly Property Analyze() As cAnalyze
    <System.Runtime.InteropServices.DispId(2)> ReadOnly Property AreaObj() As cAreaObj
    <System.Runtime.InteropServices.DispId(3)> ReadOnly Property CableObj() As cCableObj
    ''' <summary>
    ''' ConstraintDef keeps dispatch number 49 although it sits between 3 and 4 in the list. Only
    ''' the number is bound, so moving the line changes nothing, but changing 49 does. The numbers
    ''' here run from 1 to 49 with no repeats, so a new member needs a number that no other member
    ''' uses.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(49)> ReadOnly Property ConstraintDef() As cConstraint
    <System.Runtime.InteropServices.DispId(4)> ReadOnly Property CoordSys() As cCoordSys
    <System.Runtime.InteropServices.DispId(5)> ReadOnly Property DesignAluminum() As cDesignAluminum
    <System.Runtime.InteropServices.DispId(6)> ReadOnly Property DesignColdFormed() As cDesignColdFormed
    <System.Runtime.InteropServices.DispId(7)> ReadOnly Property DesignConcrete() As cDesignConcrete
    <System.Runtime.InteropServices.DispId(8)> ReadOnly Property DesignResults() As cDesignResults
    <System.Runtime.InteropServices.DispId(9)> ReadOnly Property DesignSteel() As cDesignSteel
    <System.Runtime.InteropServices.DispId(10)> ReadOnly Property EditArea() As cEditArea
    <System.Runtime.InteropServices.DispId(11)> ReadOnly Property EditFrame() As cEditFrame
    <System.Runtime.InteropServices.DispId(12)> ReadOnly Property EditGeneral() As cEditGeneral
    <System.Runtime.InteropServices.DispId(13)> ReadOnly Property EditPoint() As cEditPoint
    <System.Runtime.InteropServices.DispId(14)> ReadOnly Property EditSolid() As cEditSolid
    <System.Runtime.InteropServices.DispId(15)> ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults
    ''' <summary>
    ''' File here is a member of cSapModel. Inside wSapModel, an unqualified File resolves to the
    ''' property of that name, not to any file class in an imported namespace.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> ReadOnly Property File() As cFile
    <System.Runtime.InteropServices.DispId(17)> ReadOnly Property FrameObj() As cFrameObj
    <System.Runtime.InteropServices.DispId(18)> ReadOnly Property Func() As cFunction
    <System.Runtime.InteropServices.DispId(19)> ReadOnly Property GDispl() As cGenDispl
    <System.Runtime.InteropServices.DispId(20)> ReadOnly Property GroupDef() As cGroup
    <System.Runtime.InteropServices.DispId(21)> ReadOnly Property LinkObj() As cLinkObj
    ''' <summary>
    ''' LoadCases hands out the load-case part. Case-specific wrappers such as
    ''' wCaseStaticNonlinearMultistep follow the same wrapper pattern as the parts listed here.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(22)> ReadOnly Property LoadCases() As cLoadCases
    <System.Runtime.InteropServices.DispId(23)> ReadOnly Property LoadPatterns() As cLoadPatterns
    <System.Runtime.InteropServices.DispId(24)> ReadOnly Property NamedAssign() As cNamedAssign
    <System.Runtime.InteropServices.DispId(25)> ReadOnly Property NamedDisplay() As cNamedDisplay
    <System.Runtime.InteropServices.DispId(26)> ReadOnly Property Options() As cOptions
    <System.Runtime.InteropServices.DispId(27)> ReadOnly Property PatternDef() As cPattern
    <System.Runtime.InteropServices.DispId(28)> ReadOnly Property PointElm() As cPointElm
    <System.Runtime.InteropServices.DispId(29)> ReadOnly Property PointObj() As cPointObj
    <System.Runtime.InteropServices.DispId(30)> ReadOnly Property PropArea() As cPropArea
    <System.Runtime.InteropServices.DispId(31)> ReadOnly Property PropCable() As cPropCable
    <System.Runtime.InteropServices.DispId(32)> ReadOnly Property PropFrame() As cPropFrame
    <System.Runtime.InteropServices.DispId(33)> ReadOnly Property PropMaterial() As cPropMaterial
    ''' <summary>
    ''' The member named Results returns cAnalysisResults. The wrapper keeps it in m_Results, so
    ''' search by type rather than by name when tracing analysis results.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(34)> ReadOnly Property Results() As cAnalysisResults
    <System.Runtime.InteropServices.DispId(35)> ReadOnly Property Scheduler() As cScheduler
    <System.Runtime.InteropServices.DispId(36)> ReadOnly Property SectionCut() As cSectionCut
    <System.Runtime.InteropServices.DispId(37)> ReadOnly Property SelectObj() As cSelect
    <System.Runtime.InteropServices.DispId(38)> ReadOnly Property SolidElm() As cSolidElm
    <System.Runtime.InteropServices.DispId(39)> ReadOnly Property SolidObj() As cSolidObj
    <System.Runtime.InteropServices.DispId(40)> ReadOnly Property TendonObj() As cTendonObj
    <System.Runtime.InteropServices.DispId(41)> ReadOnly Property View() As cView
    ''' <summary>
    ''' A caller that omits Units gets eUnits.kip_in_F, and the wrapper passes that value on
    ''' explicitly. The Integer result is the program's return code, passed back unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(42)> Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer
    <System.Runtime.InteropServices.DispId(43)> Function GetDatabaseUnits() As eUnits
    <System.Runtime.InteropServices.DispId(44)> Function GetPresentUnits() As eUnits
    <System.Runtime.InteropServices.DispId(45)> Function SetPresentUnits(ByVal Units As eUnits) As Integer
    ''' <summary>
    ''' The tolerance comes back through the ByRef MergeTol argument, not through the result. The
    ''' Integer result is only the program's return code, so callers must pass a variable and read
    ''' it after the call.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(46)> Function GetMergeTol(ByRef MergeTol As Double) As Integer
    ''' <summary>
    ''' When IncludePath is omitted, True is passed on, so the two calls differ only when a caller
    ''' passes False.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(47)> Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String
    ''' <summary>
    ''' GetModelFilepath takes dispatch number 48. Number 49 is already taken by ConstraintDef, so
    ''' the last line here is not the highest number in use.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(48)> Function GetModelFilepath() As String
End Interface

''' <summary>
''' Passes each cSapModel call on to the program's model (ObjInner). The part wrappers are built once,
''' from the program's matching parts, or on the same channel in channel mode.
''' </summary>
Friend Class wSapModel
    Inherits cWrapper(Of cSapModel)
    Implements cSapModel

    ''' <summary>
    ''' One field holds each part wrapper, 42 in all, one for each property of cSapModel. Only the
    ''' two constructors assign them, so every property returns the instance built at construction.
    ''' </summary>
    Private m_Analyze As wAnalyze
    Private m_AreaObj As wAreaObj
    Private m_CableObj As wCableObj
    ''' <summary>
    ''' The field type wConstraint differs from the member name ConstraintDef. The same holds for
    ''' wFunction behind Func, wGenDispl behind GDispl, wGroup behind GroupDef, wPattern behind
    ''' PatternDef, wSelect behind SelectObj and wAnalysisResults behind Results.
    ''' </summary>
    Private m_ConstraintDef As wConstraint
    Private m_CoordSys As wCoordSys
    Private m_DesignAluminum As wDesignAluminum
    Private m_DesignColdFormed As wDesignColdFormed
    Private m_DesignConcrete As wDesignConcrete
    Private m_DesignResults As wDesignResults
    Private m_DesignSteel As wDesignSteel
    Private m_EditArea As wEditArea
    Private m_EditFrame As wEditFrame
    Private m_EditGeneral As wEditGeneral
    Private m_EditPoint As wEditPoint
    Private m_EditSolid As wEditSolid
    Private m_ExternalAnalysisResults As wExternalAnalysisResults
    Private m_File As wFile
    Private m_FrameObj As wFrameObj
    Private m_Func As wFunction
    Private m_GDispl As wGenDispl
    Private m_GroupDef As wGroup
    Private m_LinkObj As wLinkObj
    Private m_LoadCases As wLoadCases
    Private m_LoadPatterns As wLoadPatterns
    Private m_NamedAssign As wNamedAssign
    Private m_NamedDisplay As wNamedDisplay
    Private m_Options As wOptions
    Private m_PatternDef As wPattern
    Private m_PointElm As wPointElm
    Private m_PointObj As wPointObj
    Private m_PropArea As wPropArea
    Private m_PropCable As wPropCable
    Private m_PropFrame As wPropFrame
    Private m_PropMaterial As wPropMaterial
    Private m_Results As wAnalysisResults
    Private m_Scheduler As wScheduler
    Private m_SectionCut As wSectionCut
    Private m_SelectObj As wSelect
    Private m_SolidElm As wSolidElm
    Private m_SolidObj As wSolidObj
    Private m_TendonObj As wTendonObj
    Private m_View As wView

    ''' <summary>
    ''' Direct mode: each part is read once from the wrapped program model and wrapped here. A
    ''' property read in this constructor that throws aborts the whole construction, so no partly
    ''' built wSapModel is ever returned.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        ' The base constructor must run first because it stores objInner as ObjInner. Every
        ' following line reads its part from ObjInner.
        MyBase.New(objInner)
        ' Each line reads the inner model's property of the same name and wraps the object it
        ' returns. A part object that the program later replaces is not picked up, since the
        ' wrapper keeps the first one.
        m_Analyze = New wAnalyze(Me.ObjInner.Analyze)
        m_AreaObj = New wAreaObj(Me.ObjInner.AreaObj)
        m_CableObj = New wCableObj(Me.ObjInner.CableObj)
        ' The constructor assigns parts in the listing order of the fields, not in dispatch-number
        ' order. That is why ConstraintDef is built fourth despite its number 49.
        m_ConstraintDef = New wConstraint(Me.ObjInner.ConstraintDef)
        m_CoordSys = New wCoordSys(Me.ObjInner.CoordSys)
        m_DesignAluminum = New wDesignAluminum(Me.ObjInner.DesignAluminum)
        m_DesignColdFormed = New wDesignColdFormed(Me.ObjInner.DesignColdFormed)
        m_DesignConcrete = New wDesignConcrete(Me.ObjInner.DesignConcrete)
        m_DesignResults = New wDesignResults(Me.ObjInner.DesignResults)
        m_DesignSteel = New wDesignSteel(Me.ObjInner.DesignSteel)
        m_EditArea = New wEditArea(Me.ObjInner.EditArea)
        m_EditFrame = New wEditFrame(Me.ObjInner.EditFrame)
        m_EditGeneral = New wEditGeneral(Me.ObjInner.EditGeneral)
        m_EditPoint = New wEditPoint(Me.ObjInner.EditPoint)
        m_EditSolid = New wEditSolid(Me.ObjInner.EditSolid)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(Me.ObjInner.ExternalAnalysisResults)
        m_File = New wFile(Me.ObjInner.File)
        m_FrameObj = New wFrameObj(Me.ObjInner.FrameObj)
        m_Func = New wFunction(Me.ObjInner.Func)
        m_GDispl = New wGenDispl(Me.ObjInner.GDispl)
        m_GroupDef = New wGroup(Me.ObjInner.GroupDef)
        m_LinkObj = New wLinkObj(Me.ObjInner.LinkObj)
        m_LoadCases = New wLoadCases(Me.ObjInner.LoadCases)
        m_LoadPatterns = New wLoadPatterns(Me.ObjInner.LoadPatterns)
        m_NamedAssign = New wNamedAssign(Me.ObjInner.NamedAssign)
        m_NamedDisplay = New wNamedDisplay(Me.ObjInner.NamedDisplay)
        m_Options = New wOptions(Me.ObjInner.Options)
        m_PatternDef = New wPattern(Me.ObjInner.PatternDef)
        m_PointElm = New wPointElm(Me.ObjInner.PointElm)
        m_PointObj = New wPointObj(Me.ObjInner.PointObj)
        m_PropArea = New wPropArea(Me.ObjInner.PropArea)
        m_PropCable = New wPropCable(Me.ObjInner.PropCable)
        m_PropFrame = New wPropFrame(Me.ObjInner.PropFrame)
        m_PropMaterial = New wPropMaterial(Me.ObjInner.PropMaterial)
        m_Results = New wAnalysisResults(Me.ObjInner.Results)
        m_Scheduler = New wScheduler(Me.ObjInner.Scheduler)
        m_SectionCut = New wSectionCut(Me.ObjInner.SectionCut)
        m_SelectObj = New wSelect(Me.ObjInner.SelectObj)
        m_SolidElm = New wSolidElm(Me.ObjInner.SolidElm)
        m_SolidObj = New wSolidObj(Me.ObjInner.SolidObj)
        m_TendonObj = New wTendonObj(Me.ObjInner.TendonObj)
        ' m_View is the last of the 42 assignments in this constructor. A part added to cSapModel
        ' needs a field, a line here, a line in the channel constructor and a property, or its
        ' property returns Nothing.
        m_View = New wView(Me.ObjInner.View)
    End Sub

    ''' <summary>
    ''' Channel mode: nothing is read from an inner object. Every part wrapper is built from the
    ''' same channelName, so the model and all its parts share one channel.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        ' Here the base class is handed the channel name instead of an inner object. The part
        ' wrappers below follow the same choice, so both constructors stay consistent on how calls
        ' reach the program.
        MyBase.New(channelName)
        ' The same channelName goes to every part wrapper. A part built with a different name
        ' would send its calls somewhere other than the model's channel.
        m_Analyze = New wAnalyze(channelName)
        m_AreaObj = New wAreaObj(channelName)
        m_CableObj = New wCableObj(channelName)
        m_ConstraintDef = New wConstraint(channelName)
        m_CoordSys = New wCoordSys(channelName)
        m_DesignAluminum = New wDesignAluminum(channelName)
        m_DesignColdFormed = New wDesignColdFormed(channelName)
        m_DesignConcrete = New wDesignConcrete(channelName)
        m_DesignResults = New wDesignResults(channelName)
        m_DesignSteel = New wDesignSteel(channelName)
        m_EditArea = New wEditArea(channelName)
        m_EditFrame = New wEditFrame(channelName)
        m_EditGeneral = New wEditGeneral(channelName)
        m_EditPoint = New wEditPoint(channelName)
        m_EditSolid = New wEditSolid(channelName)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(channelName)
        m_File = New wFile(channelName)
        m_FrameObj = New wFrameObj(channelName)
        m_Func = New wFunction(channelName)
        m_GDispl = New wGenDispl(channelName)
        m_GroupDef = New wGroup(channelName)
        m_LinkObj = New wLinkObj(channelName)
        m_LoadCases = New wLoadCases(channelName)
        m_LoadPatterns = New wLoadPatterns(channelName)
        m_NamedAssign = New wNamedAssign(channelName)
        m_NamedDisplay = New wNamedDisplay(channelName)
        m_Options = New wOptions(channelName)
        m_PatternDef = New wPattern(channelName)
        m_PointElm = New wPointElm(channelName)
        m_PointObj = New wPointObj(channelName)
        m_PropArea = New wPropArea(channelName)
        m_PropCable = New wPropCable(channelName)
        m_PropFrame = New wPropFrame(channelName)
        m_PropMaterial = New wPropMaterial(channelName)
        m_Results = New wAnalysisResults(channelName)
        m_Scheduler = New wScheduler(channelName)
        m_SectionCut = New wSectionCut(channelName)
        m_SelectObj = New wSelect(channelName)
        m_SolidElm = New wSolidElm(channelName)
        m_SolidObj = New wSolidObj(channelName)
        m_TendonObj = New wTendonObj(channelName)
        ' Both constructors must assign the same 42 fields. A field left out of one of them is
        ' Nothing only in that mode.
        m_View = New wView(channelName)
    End Sub

    ''' <summary>
    ''' The implementing properties are Private, so clients reach them only through a cSapModel
    ''' reference. Each returns its stored w* wrapper as the matching c* interface.
    ''' </summary>
    Private ReadOnly Property Analyze() As cAnalyze Implements cSapModel.Analyze
        Get
            ' No new wrapper is made per call, so repeated reads of Analyze return the same object
            ' and callers may keep it.
            Return m_Analyze
        End Get
    End Property

    Private ReadOnly Property AreaObj() As cAreaObj Implements cSapModel.AreaObj
        Get
            Return m_AreaObj
        End Get
    End Property

    Private ReadOnly Property CableObj() As cCableObj Implements cSapModel.CableObj
        Get
            Return m_CableObj
        End Get
    End Property

    Private ReadOnly Property ConstraintDef() As cConstraint Implements cSapModel.ConstraintDef
        Get
            Return m_ConstraintDef
        End Get
    End Property

    Private ReadOnly Property CoordSys() As cCoordSys Implements cSapModel.CoordSys
        Get
            Return m_CoordSys
        End Get
    End Property

    Private ReadOnly Property DesignAluminum() As cDesignAluminum Implements cSapModel.DesignAluminum
        Get
            Return m_DesignAluminum
        End Get
    End Property

    Private ReadOnly Property DesignColdFormed() As cDesignColdFormed Implements cSapModel.DesignColdFormed
        Get
            Return m_DesignColdFormed
        End Get
    End Property

    Private ReadOnly Property DesignConcrete() As cDesignConcrete Implements cSapModel.DesignConcrete
        Get
            Return m_DesignConcrete
        End Get
    End Property

    Private ReadOnly Property DesignResults() As cDesignResults Implements cSapModel.DesignResults
        Get
            Return m_DesignResults
        End Get
    End Property

    Private ReadOnly Property DesignSteel() As cDesignSteel Implements cSapModel.DesignSteel
        Get
            Return m_DesignSteel
        End Get
    End Property

    Private ReadOnly Property EditArea() As cEditArea Implements cSapModel.EditArea
        Get
            Return m_EditArea
        End Get
    End Property

    Private ReadOnly Property EditFrame() As cEditFrame Implements cSapModel.EditFrame
        Get
            Return m_EditFrame
        End Get
    End Property

    Private ReadOnly Property EditGeneral() As cEditGeneral Implements cSapModel.EditGeneral
        Get
            Return m_EditGeneral
        End Get
    End Property

    Private ReadOnly Property EditPoint() As cEditPoint Implements cSapModel.EditPoint
        Get
            Return m_EditPoint
        End Get
    End Property

    Private ReadOnly Property EditSolid() As cEditSolid Implements cSapModel.EditSolid
        Get
            Return m_EditSolid
        End Get
    End Property

    Private ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults Implements cSapModel.ExternalAnalysisResults
        Get
            Return m_ExternalAnalysisResults
        End Get
    End Property

    ''' <summary>
    ''' The same stored-instance rule applies to every part property down to View. None of them
    ''' touches ObjInner after construction.
    ''' </summary>
    Private ReadOnly Property File() As cFile Implements cSapModel.File
        Get
            Return m_File
        End Get
    End Property

    Private ReadOnly Property FrameObj() As cFrameObj Implements cSapModel.FrameObj
        Get
            Return m_FrameObj
        End Get
    End Property

    Private ReadOnly Property Func() As cFunction Implements cSapModel.Func
        Get
            Return m_Func
        End Get
    End Property

    Private ReadOnly Property GDispl() As cGenDispl Implements cSapModel.GDispl
        Get
            Return m_GDispl
        End Get
    End Property

    Private ReadOnly Property GroupDef() As cGroup Implements cSapModel.GroupDef
        Get
            Return m_GroupDef
        End Get
    End Property

    Private ReadOnly Property LinkObj() As cLinkObj Implements cSapModel.LinkObj
        Get
            Return m_LinkObj
        End Get
    End Property

    Private ReadOnly Property LoadCases() As cLoadCases Implements cSapModel.LoadCases
        Get
            Return m_LoadCases
        End Get
    End Property

    Private ReadOnly Property LoadPatterns() As cLoadPatterns Implements cSapModel.LoadPatterns
        Get
            Return m_LoadPatterns
        End Get
    End Property

    Private ReadOnly Property NamedAssign() As cNamedAssign Implements cSapModel.NamedAssign
        Get
            Return m_NamedAssign
        End Get
    End Property

    Private ReadOnly Property NamedDisplay() As cNamedDisplay Implements cSapModel.NamedDisplay
        Get
            Return m_NamedDisplay
        End Get
    End Property

    Private ReadOnly Property Options() As cOptions Implements cSapModel.Options
        Get
            Return m_Options
        End Get
    End Property

    Private ReadOnly Property PatternDef() As cPattern Implements cSapModel.PatternDef
        Get
            Return m_PatternDef
        End Get
    End Property

    Private ReadOnly Property PointElm() As cPointElm Implements cSapModel.PointElm
        Get
            Return m_PointElm
        End Get
    End Property

    Private ReadOnly Property PointObj() As cPointObj Implements cSapModel.PointObj
        Get
            Return m_PointObj
        End Get
    End Property

    Private ReadOnly Property PropArea() As cPropArea Implements cSapModel.PropArea
        Get
            Return m_PropArea
        End Get
    End Property

    Private ReadOnly Property PropCable() As cPropCable Implements cSapModel.PropCable
        Get
            Return m_PropCable
        End Get
    End Property

    Private ReadOnly Property PropFrame() As cPropFrame Implements cSapModel.PropFrame
        Get
            Return m_PropFrame
        End Get
    End Property

    Private ReadOnly Property PropMaterial() As cPropMaterial Implements cSapModel.PropMaterial
        Get
            Return m_PropMaterial
        End Get
    End Property

    ''' <summary>
    ''' Results returns m_Results, the wAnalysisResults built from ObjInner.Results in direct mode
    ''' or from the channel name in channel mode.
    ''' </summary>
    Private ReadOnly Property Results() As cAnalysisResults Implements cSapModel.Results
        Get
            Return m_Results
        End Get
    End Property

    Private ReadOnly Property Scheduler() As cScheduler Implements cSapModel.Scheduler
        Get
            Return m_Scheduler
        End Get
    End Property

    Private ReadOnly Property SectionCut() As cSectionCut Implements cSapModel.SectionCut
        Get
            Return m_SectionCut
        End Get
    End Property

    Private ReadOnly Property SelectObj() As cSelect Implements cSapModel.SelectObj
        Get
            Return m_SelectObj
        End Get
    End Property

    Private ReadOnly Property SolidElm() As cSolidElm Implements cSapModel.SolidElm
        Get
            Return m_SolidElm
        End Get
    End Property

    Private ReadOnly Property SolidObj() As cSolidObj Implements cSapModel.SolidObj
        Get
            Return m_SolidObj
        End Get
    End Property

    Private ReadOnly Property TendonObj() As cTendonObj Implements cSapModel.TendonObj
        Get
            Return m_TendonObj
        End Get
    End Property

    ''' <summary>
    ''' View is the last part property. Below it, the model-wide functions forward each call to
    ''' ObjInner at call time, instead of returning something stored.
    ''' </summary>
    Private ReadOnly Property View() As cView Implements cSapModel.View
        Get
            Return m_View
        End Get
    End Property

    ''' <summary>
    ''' The optional default is repeated on the implementation, so a caller holding either the
    ''' interface or this class gets kip_in_F when Units is omitted.
    ''' </summary>
    Private Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer Implements cSapModel.InitializeNewModel
        ' Assigning to the function name sets the return value. The program's return code and any
        ' exception it raises reach the caller unchanged.
        InitializeNewModel = ObjInner.InitializeNewModel(Units)
    End Function

    ''' <summary>
    ''' GetDatabaseUnits and GetPresentUnits are forwarded separately to the program. Each returns
    ''' whatever eUnits value the program reports, with no caching here.
    ''' </summary>
    Private Function GetDatabaseUnits() As eUnits Implements cSapModel.GetDatabaseUnits
        GetDatabaseUnits = ObjInner.GetDatabaseUnits()
    End Function

    ''' <summary>
    ''' Nothing is kept in the wrapper, so a read after SetPresentUnits reports what the program now
    ''' holds, not a value remembered here.
    ''' </summary>
    Private Function GetPresentUnits() As eUnits Implements cSapModel.GetPresentUnits
        GetPresentUnits = ObjInner.GetPresentUnits()
    End Function

    ''' <summary>
    ''' Units goes to the program as given, with no range check in the wrapper. The program alone
    ''' decides how an unsupported value is handled, and its code comes back as the result.
    ''' </summary>
    Private Function SetPresentUnits(ByVal Units As eUnits) As Integer Implements cSapModel.SetPresentUnits
        SetPresentUnits = ObjInner.SetPresentUnits(Units)
    End Function

    ''' <summary>
    ''' MergeTol is passed through as the caller's own ByRef argument, so whatever the program
    ''' writes into it reaches the caller. The return code is forwarded separately.
    ''' </summary>
    Private Function GetMergeTol(ByRef MergeTol As Double) As Integer Implements cSapModel.GetMergeTol
        GetMergeTol = ObjInner.GetMergeTol(MergeTol)
    End Function

    ''' <summary>
    ''' IncludePath is forwarded as received. A caller of the interface that omits it sends True,
    ''' and an explicit False reaches the program unchanged.
    ''' </summary>
    Private Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String Implements cSapModel.GetModelFilename
        GetModelFilename = ObjInner.GetModelFilename(IncludePath)
    End Function

    ''' <summary>
    ''' The path string is returned exactly as the program gives it, with no trimming or joining
    ''' with GetModelFilename done here.
    ''' </summary>
    Private Function GetModelFilepath() As String Implements cSapModel.GetModelFilepath
        GetModelFilepath = ObjInner.GetModelFilepath()
    End Function

End Class
