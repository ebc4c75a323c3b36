Option Strict Off
Option Explicit On

''' <summary>
''' The application object of this edition of the bridge API (wOAPI implements it as LorbeTor.cOAPI);
''' the same members and DispIds as the analysis API's cOAPI, with this edition's cSapModel.
''' </summary>
Public Interface cOAPI
    ''' <summary>
    ''' The DispIds 1 to 9 each appear once in cOAPI, and ApplicationStart holds 2 although it is
    ''' declared last. A caller that binds by DispId finds a member by its number, not by its place.
    ''' Keep each number on its member, and give any new member an unused number, such as 10.
    ''' </summary>
    <DispId(1)> Function ApplicationExit(ByVal FileSave As Boolean) As Integer
    ''' <summary>
    ''' Read-only. From this one property of the application object a caller reaches the whole
    ''' model, and through it every part wrapper.
    ''' </summary>
    <DispId(3)> ReadOnly Property SapModel() As cSapModel
    <DispId(4)> Function GetOAPIVersionNumber() As Double
    <DispId(5)> Function Hide() As Integer
    <DispId(6)> Function Unhide() As Integer
    <DispId(7)> Function Visible() As Boolean
    <DispId(8)> Function SetAsActiveObject() As Integer
    <DispId(9)> Function UnsetAsActiveObject() As Integer
    ''' <summary>
    ''' Visual Basic fixes optional defaults into each caller when it compiles against this
    ''' declaration. A call that leaves out all three arguments gets eUnits.kip_in_F and visible
    ''' True. Changing a default here reaches only callers compiled afterwards.
    ''' </summary>
    <DispId(2)> Function ApplicationStart(Optional ByVal Units As eUnits = eUnits.kip_in_F, Optional ByVal visible As Boolean = True, Optional ByVal FileName As String = "") As Integer
End Interface

''' <summary>
''' Starts or attaches to the program (read off Helper's Implements clauses).
''' </summary>
Public Interface cHelper
    ''' <summary>
    ''' Both members hand back the application object, not the model, so a caller still goes through
    ''' its SapModel property. One picks the program by ProgID and the other by the full path of a
    ''' file.
    ''' </summary>
    <DispId(1)> Function CreateObjectProgID(ByVal progID As String) As cOAPI
    <DispId(2)> Function CreateObject(ByVal fullPath As String) As cOAPI
End Interface

''' <summary>
''' The model of this edition of the bridge program: its bridge parts, and the analysis parts that
''' the analysis API's wrappers (SAP2000v20) serve. Written from the callers.
''' </summary>
Public Interface cSapModel
    ''' <summary>
    ''' Properties 1 to 4 and 15 to 17 use this edition's own part interfaces, while 5 to 9 return
    ''' SAP2000v20 interfaces. File, frame, load and point calls therefore follow the analysis API's
    ''' signatures.
    ''' </summary>
    <DispId(1)> ReadOnly Property Analyze() As cAnalyze
    <DispId(2)> ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper
    <DispId(3)> ReadOnly Property BridgeModeler() As cBridgeModeler
    <DispId(4)> ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults
    <DispId(5)> ReadOnly Property File() As SAP2000v20.cFile
    <DispId(6)> ReadOnly Property FrameObj() As SAP2000v20.cFrameObj
    <DispId(7)> ReadOnly Property LoadCases() As SAP2000v20.cLoadCases
    <DispId(8)> ReadOnly Property LoadPatterns() As SAP2000v20.cLoadPatterns
    <DispId(9)> ReadOnly Property PointObj() As SAP2000v20.cPointObj
    ''' <summary>
    ''' The methods hold DispIds 10 to 14, between the two property groups, so the numbers follow no
    ''' single order by kind. Keep them as they are when adding members.
    ''' </summary>
    <DispId(10)> Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer
    <DispId(11)> Function GetDatabaseUnits() As eUnits
    <DispId(12)> Function GetPresentUnits() As eUnits
    <DispId(13)> Function SetPresentUnits(ByVal Units As eUnits) As Integer
    ''' <summary>
    ''' A call that leaves out IncludePath gets True, fixed at the caller by the same compile-time
    ''' rule as the other optional parameters.
    ''' </summary>
    <DispId(14)> Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String
    <DispId(15)> ReadOnly Property Results() As cAnalysisResults
    <DispId(16)> ReadOnly Property BridgeDesign() As cBridgeDesign
    <DispId(17)> ReadOnly Property DesignConcrete() As cDesignConcrete
End Interface

''' <summary>
''' Passes each cSapModel call on to the program's model (ObjInner); the part wrappers are built once,
''' from the program's matching parts or on the same channel.
''' </summary>
Friend Class wSapModel
    Inherits cWrapper(Of cSapModel)
    Implements cSapModel

    ''' <summary>
    ''' Every field here is assigned only in the two constructors and never again. Each getter
    ''' therefore returns the same wrapper instance for the life of this model wrapper.
    ''' </summary>
    Private m_Analyze As wAnalyze
    Private m_BridgeAdvancedSuper As wBridgeAdvancedSuper
    Private m_BridgeModeler As wBridgeModeler
    Private m_ExternalAnalysisResults As wExternalAnalysisResults
    ''' <summary>
    ''' These five fields hold SAP2000v20 wrapper classes, yet their properties expose only the
    ''' SAP2000v20 interfaces.
    ''' </summary>
    Private m_File As SAP2000v20.wFile
    Private m_FrameObj As SAP2000v20.wFrameObj
    Private m_LoadCases As SAP2000v20.wLoadCases
    Private m_LoadPatterns As SAP2000v20.wLoadPatterns
    Private m_PointObj As SAP2000v20.wPointObj
    Private m_Results As wAnalysisResults
    Private m_BridgeDesign As wBridgeDesign
    Private m_DesignConcrete As wDesignConcrete

    ''' <summary>
    ''' MyBase.New runs first, and each part wrapper is then built from the part that ObjInner hands
    ''' out at that moment. The parts are read only once, so a part object the program gives out
    ''' later never reaches these wrappers. An exception from any read ends construction, and no
    ''' model wrapper is created.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_Analyze = New wAnalyze(Me.ObjInner.Analyze)
        m_BridgeAdvancedSuper = New wBridgeAdvancedSuper(Me.ObjInner.BridgeAdvancedSuper)
        m_BridgeModeler = New wBridgeModeler(Me.ObjInner.BridgeModeler)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(Me.ObjInner.ExternalAnalysisResults)
        m_File = New SAP2000v20.wFile(Me.ObjInner.File)
        m_FrameObj = New SAP2000v20.wFrameObj(Me.ObjInner.FrameObj)
        m_LoadCases = New SAP2000v20.wLoadCases(Me.ObjInner.LoadCases)
        m_LoadPatterns = New SAP2000v20.wLoadPatterns(Me.ObjInner.LoadPatterns)
        m_PointObj = New SAP2000v20.wPointObj(Me.ObjInner.PointObj)
        m_Results = New wAnalysisResults(Me.ObjInner.Results)
        m_BridgeDesign = New wBridgeDesign(Me.ObjInner.BridgeDesign)
        m_DesignConcrete = New wDesignConcrete(Me.ObjInner.DesignConcrete)
    End Sub

    ''' <summary>
    ''' No inner object is read here. All twelve part wrappers get the same channelName, so every
    ''' part uses this model's channel. Both constructors fill the same twelve fields, so a new part
    ''' needs a field, a line in each constructor and a property.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_Analyze = New wAnalyze(channelName)
        m_BridgeAdvancedSuper = New wBridgeAdvancedSuper(channelName)
        m_BridgeModeler = New wBridgeModeler(channelName)
        m_ExternalAnalysisResults = New wExternalAnalysisResults(channelName)
        m_File = New SAP2000v20.wFile(channelName)
        m_FrameObj = New SAP2000v20.wFrameObj(channelName)
        m_LoadCases = New SAP2000v20.wLoadCases(channelName)
        m_LoadPatterns = New SAP2000v20.wLoadPatterns(channelName)
        m_PointObj = New SAP2000v20.wPointObj(channelName)
        m_Results = New wAnalysisResults(channelName)
        m_BridgeDesign = New wBridgeDesign(channelName)
        m_DesignConcrete = New wDesignConcrete(channelName)
    End Sub

    ''' <summary>
    ''' Members that are Private and use Implements are reachable only through a cSapModel
    ''' reference, never through a wSapModel variable.
    ''' </summary>
    Private ReadOnly Property Analyze() As cAnalyze Implements cSapModel.Analyze
        Get
            Return m_Analyze
        End Get
    End Property

    Private ReadOnly Property BridgeAdvancedSuper() As cBridgeAdvancedSuper Implements cSapModel.BridgeAdvancedSuper
        Get
            Return m_BridgeAdvancedSuper
        End Get
    End Property

    Private ReadOnly Property BridgeModeler() As cBridgeModeler Implements cSapModel.BridgeModeler
        Get
            Return m_BridgeModeler
        End Get
    End Property

    Private ReadOnly Property ExternalAnalysisResults() As cExternalAnalysisResults Implements cSapModel.ExternalAnalysisResults
        Get
            Return m_ExternalAnalysisResults
        End Get
    End Property

    Private ReadOnly Property File() As SAP2000v20.cFile Implements cSapModel.File
        Get
            Return m_File
        End Get
    End Property

    Private ReadOnly Property FrameObj() As SAP2000v20.cFrameObj Implements cSapModel.FrameObj
        Get
            Return m_FrameObj
        End Get
    End Property

    Private ReadOnly Property LoadCases() As SAP2000v20.cLoadCases Implements cSapModel.LoadCases
        Get
            Return m_LoadCases
        End Get
    End Property

    Private ReadOnly Property LoadPatterns() As SAP2000v20.cLoadPatterns Implements cSapModel.LoadPatterns
        Get
            Return m_LoadPatterns
        End Get
    End Property

    Private ReadOnly Property PointObj() As SAP2000v20.cPointObj Implements cSapModel.PointObj
        Get
            Return m_PointObj
        End Get
    End Property

    Private ReadOnly Property Results() As cAnalysisResults Implements cSapModel.Results
        Get
            Return m_Results
        End Get
    End Property

    Private ReadOnly Property BridgeDesign() As cBridgeDesign Implements cSapModel.BridgeDesign
        Get
            Return m_BridgeDesign
        End Get
    End Property

    Private ReadOnly Property DesignConcrete() As cDesignConcrete Implements cSapModel.DesignConcrete
        Get
            Return m_DesignConcrete
        End Get
    End Property

    ''' <summary>
    ''' Outside callers reach this only through cSapModel, so the interface's default is the one
    ''' they get. Units is always passed on explicitly, so no default declared on the inner model is
    ''' ever applied.
    ''' </summary>
    Private Function InitializeNewModel(Optional ByVal Units As eUnits = eUnits.kip_in_F) As Integer Implements cSapModel.InitializeNewModel
        Return ObjInner.InitializeNewModel(Units)
    End Function

    ''' <summary>
    ''' Nothing is cached: every call asks the inner model again and returns its answer as it is.
    ''' </summary>
    Private Function GetDatabaseUnits() As eUnits Implements cSapModel.GetDatabaseUnits
        Return ObjInner.GetDatabaseUnits()
    End Function

    ''' <summary>
    ''' This is read fresh on each call, so no stale copy here can hide a change made through
    ''' SetPresentUnits.
    ''' </summary>
    Private Function GetPresentUnits() As eUnits Implements cSapModel.GetPresentUnits
        Return ObjInner.GetPresentUnits()
    End Function

    ''' <summary>
    ''' The Integer from the inner call is returned untouched. The wrapper neither checks it nor
    ''' remembers the units it set.
    ''' </summary>
    Private Function SetPresentUnits(ByVal Units As eUnits) As Integer Implements cSapModel.SetPresentUnits
        Return ObjInner.SetPresentUnits(Units)
    End Function

    ''' <summary>
    ''' IncludePath is passed on explicitly, so the caller's choice, or the interface default of
    ''' True, is what the inner call receives.
    ''' </summary>
    Private Function GetModelFilename(Optional ByVal IncludePath As Boolean = True) As String Implements cSapModel.GetModelFilename
        Return ObjInner.GetModelFilename(IncludePath)
    End Function

End Class

''' <summary>
''' Concrete design: hands out the part's concrete design codes (written from their wrappers, since
''' no file of this edition declares it; the property names are the bridge API's).
''' </summary>
Public Interface cDesignConcrete
    ''' <summary>
    ''' Each code has its own DispId, 1 to 6 in declaration order, and a new code needs the next
    ''' free number.
    ''' </summary>
    <DispId(1)> ReadOnly Property AASHTO_Concrete_07() As cDCoAASHTO_07
    <DispId(2)> ReadOnly Property AASHTO_Concrete_12() As cDCoAASHTO_12
    <DispId(3)> ReadOnly Property AASHTO_Concrete_14() As cDCoAASHTO_14
    <DispId(4)> ReadOnly Property ACI318_08_IBC2009() As cDCoACI318_08_IBC2009
    <DispId(5)> ReadOnly Property ACI318_11() As cDCoACI318_11
    <DispId(6)> ReadOnly Property Chinese_2002() As cDCoChinese_2002
End Interface

''' <summary>
''' Passes cDesignConcrete on to the program's concrete design; the code wrappers are built once,
''' in the constructors.
''' </summary>
Friend Class wDesignConcrete
    Inherits cWrapper(Of cDesignConcrete)
    Implements cDesignConcrete

    ''' <summary>
    ''' As in wSapModel, these are assigned only in the constructors, so each getter keeps returning
    ''' the one wrapper built there.
    ''' </summary>
    Private m_AASHTO_Concrete_07 As wDCoAASHTO_07
    Private m_AASHTO_Concrete_12 As wDCoAASHTO_12
    Private m_AASHTO_Concrete_14 As wDCoAASHTO_14
    Private m_ACI318_08_IBC2009 As wDCoACI318_08_IBC2009
    Private m_ACI318_11 As wDCoACI318_11
    Private m_Chinese_2002 As wDCoChinese_2002

    ''' <summary>
    ''' ObjInner is read after the base constructor, once per code, and the six code wrappers stay
    ''' fixed from then on. An exception from any read ends construction.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        m_AASHTO_Concrete_07 = New wDCoAASHTO_07(ObjInner.AASHTO_Concrete_07)
        m_AASHTO_Concrete_12 = New wDCoAASHTO_12(ObjInner.AASHTO_Concrete_12)
        m_AASHTO_Concrete_14 = New wDCoAASHTO_14(ObjInner.AASHTO_Concrete_14)
        m_ACI318_08_IBC2009 = New wDCoACI318_08_IBC2009(ObjInner.ACI318_08_IBC2009)
        m_ACI318_11 = New wDCoACI318_11(ObjInner.ACI318_11)
        m_Chinese_2002 = New wDCoChinese_2002(ObjInner.Chinese_2002)
    End Sub

    ''' <summary>
    ''' Every code wrapper shares this channelName with the concrete design wrapper itself, and
    ''' nothing is read from an inner object.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        m_AASHTO_Concrete_07 = New wDCoAASHTO_07(channelName)
        m_AASHTO_Concrete_12 = New wDCoAASHTO_12(channelName)
        m_AASHTO_Concrete_14 = New wDCoAASHTO_14(channelName)
        m_ACI318_08_IBC2009 = New wDCoACI318_08_IBC2009(channelName)
        m_ACI318_11 = New wDCoACI318_11(channelName)
        m_Chinese_2002 = New wDCoChinese_2002(channelName)
    End Sub

    ''' <summary>
    ''' Returns the stored wrapper without calling the program, so reading it cannot fail.
    ''' </summary>
    Private ReadOnly Property AASHTO_Concrete_07() As cDCoAASHTO_07 Implements cDesignConcrete.AASHTO_Concrete_07
        Get
            Return m_AASHTO_Concrete_07
        End Get
    End Property

    Private ReadOnly Property AASHTO_Concrete_12() As cDCoAASHTO_12 Implements cDesignConcrete.AASHTO_Concrete_12
        Get
            Return m_AASHTO_Concrete_12
        End Get
    End Property

    Private ReadOnly Property AASHTO_Concrete_14() As cDCoAASHTO_14 Implements cDesignConcrete.AASHTO_Concrete_14
        Get
            Return m_AASHTO_Concrete_14
        End Get
    End Property

    Private ReadOnly Property ACI318_08_IBC2009() As cDCoACI318_08_IBC2009 Implements cDesignConcrete.ACI318_08_IBC2009
        Get
            Return m_ACI318_08_IBC2009
        End Get
    End Property

    Private ReadOnly Property ACI318_11() As cDCoACI318_11 Implements cDesignConcrete.ACI318_11
        Get
            Return m_ACI318_11
        End Get
    End Property

    Private ReadOnly Property Chinese_2002() As cDCoChinese_2002 Implements cDesignConcrete.Chinese_2002
        Get
            Return m_Chinese_2002
        End Get
    End Property
End Class
