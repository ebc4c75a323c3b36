Option Explicit On

Imports System.Runtime.InteropServices


'PrecastComp Deck Interface
Friend Class wBASPrecastComp : Inherits cWrapper(Of cBASPrecastComp) : Implements cBASPrecastComp

    Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASPrecastComp.CountSuperCutStressPointGirder
        CountSuperCutStressPointGirder = ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, CountPoint)
    End Function

    Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASPrecastComp.GetSuperCutGirderNames
        GetSuperCutGirderNames = ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, SName)
    End Function

    Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarLong
        GetSuperCutGirderRebarLong = ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function

    Private Function GetSuperCutGirderRebarTransv(Name As String, CutIndex As Integer, GirderIndex As Integer, DistBefore As Double, DistAfter As Double, ByRef Mat As String, ByRef RebarTransv As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarTransv
        GetSuperCutGirderRebarTransv = ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, Mat, RebarTransv)
    End Function

    Private Function GetSuperCutGirderTendonNames(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASPrecastComp.GetSuperCutGirderTendonNames
        GetSuperCutGirderTendonNames = ObjInner.GetSuperCutGirderTendonNames(Name, CutIndex, GirderIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function

    Private Function GetSuperCutGirderTendonValues(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderTendonValues
        GetSuperCutGirderTendonValues = ObjInner.GetSuperCutGirderTendonValues(Name, CutIndex, GirderIndex, TendonIndex, Item, Value)
    End Function

    Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderValues
        GetSuperCutGirderValues = ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function

    Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutSectionValues
        GetSuperCutSectionValues = ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function

    'v11
    Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String) As Integer Implements cBASPrecastComp.GetSuperCutStressPointGirder
        GetSuperCutStressPointGirder = ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, PointIndex, X, Y, MatProp)
    End Function

    'v12
    Private Function GetSuperCutStressPointGirder_1(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASPrecastComp.GetSuperCutStressPointGirder_1
        GetSuperCutStressPointGirder_1 = ObjInner.GetSuperCutStressPointGirder_1(Name, CutIndex, GirderIndex, GirderPart, PointIndex, X, Y, MatProp, Location, Note)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

Friend Class wBASPrecastCompResult : Inherits cWrapper(Of cBASPrecastCompResult) : Implements cBASPrecastCompResult

    Private m_BASPrecastComp As wBASPrecastComp
    Private ReadOnly Property BASPrecastComp As cBASPrecastComp Implements cBASPrecastCompResult.BASPrecastComp
        Get
            Return m_BASPrecastComp
        End Get
    End Property

    Private Function BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef m1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASPrecastCompResult.BridgeSuperCutForcesGirder
        BridgeSuperCutForcesGirder = ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, m1, M2, M3)
    End Function

    'v9
    Private Function BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASPrecastCompResult.BridgeSuperCutLongitStressGirder
        BridgeSuperCutLongitStressGirder = ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
        m_BASPrecastComp = New wBASPrecastComp(ObjInner.BASPrecastComp)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
        m_BASPrecastComp = New wBASPrecastComp(channelName)
    End Sub
End Class

'Steel_I Composite Deck Interface
Friend Class wBASSteelIComp : Inherits cWrapper(Of cBASSteelIComp) : Implements cBASSteelIComp

    Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASSteelIComp.CountSuperCutStressPointGirder
        CountSuperCutStressPointGirder = ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, CountPoint)
    End Function

    Private Function GetCrossDiaphragms(Name As String, GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer Implements cBASSteelIComp.GetCrossDiaphragms
        GetCrossDiaphragms = ObjInner.GetCrossDiaphragms(Name, GirderIndex, Count, SpanNumber, GirderDist, Side, Skew, DiaphProperty)
    End Function

    Private Function GetGirderDistance(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer Implements cBASSteelIComp.GetGirderDistance
        GetGirderDistance = ObjInner.GetGirderDistance(Name, CutIndex, GirderIndex, Span, GirderDistance)
    End Function

    'V11
    Private Function GetGirderLength(Name As String, GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer Implements cBASSteelIComp.GetGirderLength
        GetGirderLength = ObjInner.GetGirderLength(Name, GirderIndex, SpanCount, Length)
    End Function

    Private Function GetSlabStatusAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, LoadCase As String, StepNum As Double, ByRef Status As Integer) As Integer Implements cBASSteelIComp.GetSlabStatusAtGirder
        GetSlabStatusAtGirder = ObjInner.GetSlabStatusAtGirder(Name, CutIndex, GirderIndex, LoadCase, StepNum, Status)
    End Function

    Private Function GetSpanGirderNames(Name As String, Span As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As String) As Integer Implements cBASSteelIComp.GetSpanGirderNames
        GetSpanGirderNames = ObjInner.GetSpanGirderNames(Name, Span, GirderIndex, Item, Value)
    End Function

    Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASSteelIComp.GetSuperCutGirderNames
        GetSuperCutGirderNames = ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, SName)
    End Function

    Private Function GetSuperCutGirderAvailability(Name As String, CutIndex As Integer, ByRef MaxGirderCount As Integer, ByRef GirderPresenceArray() As Integer) As Integer Implements cBASSteelIComp.GetSuperCutGirderAvailability
        GetSuperCutGirderAvailability = ObjInner.GetSuperCutGirderAvailability(Name, CutIndex, MaxGirderCount, GirderPresenceArray)
    End Function

    Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASSteelIComp.GetSuperCutGirderRebarLong
        GetSuperCutGirderRebarLong = ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function

    Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetSuperCutGirderValues
        GetSuperCutGirderValues = ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function

    Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetSuperCutSectionValues
        GetSuperCutSectionValues = ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function

    Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASSteelIComp.GetSuperCutStressPointGirder
        GetSuperCutStressPointGirder = ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, PointIndex, X, Y, MatProp, Location, Note)
    End Function

    'v12
    Private Function GetSuperCutGirderFlangeNetAreaRatios(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef TopAreaRatio As Double, ByRef BotAreaRatio As Double) As Integer Implements cBASSteelIComp.GetSuperCutGirderFlangeNetAreaRatios
        GetSuperCutGirderFlangeNetAreaRatios = ObjInner.GetSuperCutGirderFlangeNetAreaRatios(Name, CutIndex, GirderIndex, TopAreaRatio, BotAreaRatio)
    End Function

    'v12
    Private Function GetGirderDiaphragmsCutIndex(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef DwnDiaphCutIndex1 As Integer, ByRef DwnDiaphCutIndex2 As Integer, ByRef DwnDistRatio As Double, ByRef UpDiaphCutIndex1 As Integer, ByRef UpDiaphCutIndex2 As Integer, ByRef UpDistRatio As Double) As Integer Implements cBASSteelIComp.GetGirderDiaphragmsCutIndex
        GetGirderDiaphragmsCutIndex = ObjInner.GetGirderDiaphragmsCutIndex(Name, CutIndex, GirderIndex, DwnDiaphCutIndex1, DwnDiaphCutIndex2, DwnDistRatio, UpDiaphCutIndex1, UpDiaphCutIndex2, UpDistRatio)
    End Function

    'v13
    Private Function GetPanelInfo(Name As String, PanelIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetPanelInfo
        GetPanelInfo = ObjInner.GetPanelInfo(Name, PanelIndex, Item, Value)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

'Steel_I Composite Deck Interface
Friend Class wBASSteelICompResult : Inherits cWrapper(Of cBASSteelICompResult) : Implements cBASSteelICompResult

    Private m_BASSteelIComp As wBASSteelIComp
    Private ReadOnly Property BASSteelIComp As cBASSteelIComp Implements cBASSteelICompResult.BASSteelIComp
        Get
            Return m_BASSteelIComp
        End Get
    End Property

    Private Function BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASSteelICompResult.BridgeSuperCutForcesGirder
        BridgeSuperCutForcesGirder = ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    'v14.2.3
    Private Function BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASSteelICompResult.BridgeSuperCutLongitStressGirder
        BridgeSuperCutLongitStressGirder = ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
        m_BASSteelIComp = New wBASSteelIComp(ObjInner.BASSteelIComp)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
        m_BASSteelIComp = New wBASSteelIComp(channelName)
    End Sub
End Class

'Steel_U Composite Deck Interface
Friend Class wBASSteelUComp : Inherits cWrapper(Of cBASSteelUComp) : Implements cBASSteelUComp

    Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASSteelUComp.CountSuperCutStressPointGirder
        CountSuperCutStressPointGirder = ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, CountPoint)
    End Function

    Private Function GetCrossDiaphragms(Name As String, GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer Implements cBASSteelUComp.GetCrossDiaphragms
        GetCrossDiaphragms = ObjInner.GetCrossDiaphragms(Name, GirderIndex, Count, SpanNumber, GirderDist, Side, Skew, DiaphProperty)
    End Function

    Private Function GetGirderDistance(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer Implements cBASSteelUComp.GetGirderDistance
        GetGirderDistance = ObjInner.GetGirderDistance(Name, CutIndex, GirderIndex, Span, GirderDistance)
    End Function

    'V11
    Private Function GetGirderLength(Name As String, GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer Implements cBASSteelUComp.GetGirderLength
        GetGirderLength = ObjInner.GetGirderLength(Name, GirderIndex, SpanCount, Length)
    End Function

    Private Function GetSlabStatusAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, LoadCase As String, StepNum As Double, ByRef Status As Integer) As Integer Implements cBASSteelUComp.GetSlabStatusAtGirder
        GetSlabStatusAtGirder = ObjInner.GetSlabStatusAtGirder(Name, CutIndex, GirderIndex, LoadCase, StepNum, Status)
    End Function

    Private Function GetSpanGirderNames(Name As String, Span As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As String) As Integer Implements cBASSteelUComp.GetSpanGirderNames
        GetSpanGirderNames = ObjInner.GetSpanGirderNames(Name, Span, GirderIndex, Item, Value)
    End Function

    Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASSteelUComp.GetSuperCutGirderNames
        GetSuperCutGirderNames = ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, SName)
    End Function

    Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASSteelUComp.GetSuperCutGirderRebarLong
        GetSuperCutGirderRebarLong = ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function

    Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelUComp.GetSuperCutGirderValues
        GetSuperCutGirderValues = ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function

    Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelUComp.GetSuperCutSectionValues
        GetSuperCutSectionValues = ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function

    Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASSteelUComp.GetSuperCutStressPointGirder
        GetSuperCutStressPointGirder = ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, PointIndex, X, Y, MatProp, Location, Note)
    End Function


    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

'Steel_U Composite Deck Interface
Friend Class wBASSteelUCompResult : Inherits cWrapper(Of cBASSteelUCompResult) : Implements cBASSteelUCompResult

    Private m_BASSteelUComp As wBASSteelUComp
    Private ReadOnly Property BASSteelUComp As cBASSteelUComp Implements cBASSteelUCompResult.BASSteelUComp
        Get
            Return m_BASSteelUComp
        End Get
    End Property

    Private Function BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASSteelUCompResult.BridgeSuperCutForcesGirder
        BridgeSuperCutForcesGirder = ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    'v14.2.3
    Private Function BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASSteelUCompResult.BridgeSuperCutLongitStressGirder
        BridgeSuperCutLongitStressGirder = ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
        m_BASSteelUComp = New wBASSteelUComp(ObjInner.BASSteelUComp)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
        m_BASSteelUComp = New wBASSteelUComp(channelName)
    End Sub
End Class

'Concrete Box Deck Interface
Friend Class wBCD_Beam : Inherits cWrapper(Of cBCD_Beam) : Implements cBCD_Beam
    Private Function GetDiaphragmProp(Name As String, ByRef SectBeam As String, ByRef WorkPointTop As Double) As Integer Implements cBCD_Beam.GetDiaphragmProp
        GetDiaphragmProp = ObjInner.GetDiaphragmProp(Name, SectBeam, WorkPointTop)
    End Function

    Private Function SetDiaphragmProp(Name As String, SectBeam As String, WorkPointTop As Double) As Integer Implements cBCD_Beam.SetDiaphragmProp
        SetDiaphragmProp = ObjInner.SetDiaphragmProp(Name, SectBeam, WorkPointTop)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

'Concrete Box Deck Interface
Friend Class wBCD_Brace : Inherits cWrapper(Of cBCD_Brace) : Implements cBCD_Brace

    Private Function GetDiaphragmProp(Name As String, ByRef BraceType As Integer, ByRef IncludeTopChord As Integer, ByRef SectTopChord As String, ByRef IncludeBrace As Integer, ByRef SectBrace As String, ByRef IncludeBotChord As Integer, ByRef SectBotChord As String, ByRef WorkPointTop As Double, ByRef WorkPointBot As Double) As Integer Implements cBCD_Brace.GetDiaphragmProp
        GetDiaphragmProp = ObjInner.GetDiaphragmProp(Name, BraceType, IncludeTopChord, SectTopChord, IncludeBrace, SectBrace, IncludeBotChord, SectBotChord, WorkPointTop, WorkPointBot)
    End Function

    Private Function SetDiaphragmProp(Name As String, BraceType As Integer, IncludeTopChord As Integer, SectTopChord As String, IncludeBrace As Integer, SectBrace As String, IncludeBotChord As Integer, SectBotChord As String, WorkPointTop As Double, WorkPointBot As Double) As Integer Implements cBCD_Brace.SetDiaphragmProp
        SetDiaphragmProp = ObjInner.SetDiaphragmProp(Name, BraceType, IncludeTopChord, SectTopChord, IncludeBrace, SectBrace, IncludeBotChord, SectBotChord, WorkPointTop, WorkPointBot)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

'Concrete Box Deck Interface
Friend Class wBCD_Solid : Inherits cWrapper(Of cBCD_Solid) : Implements cBCD_Solid

    Private Function GetDiaphragmProp(Name As String, ByRef Thickness As Double) As Integer Implements cBCD_Solid.GetDiaphragmProp
        GetDiaphragmProp = ObjInner.GetDiaphragmProp(Name, Thickness)
    End Function

    Private Function SetDiaphragmProp(Name As String, Thickness As Double) As Integer Implements cBCD_Solid.SetDiaphragmProp
        SetDiaphragmProp = ObjInner.SetDiaphragmProp(Name, Thickness)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
    End Sub
End Class

Friend Class wBridge : Inherits cWrapper(Of cBridge) : Implements cBridge

    Private m_SuperSection As wBridgeSection
    Private m_CrossDiaphragm As wBridgeCrossDiaphragm
    Private m_BridgeGroup As wBridgeGroup
    Private m_BridgeTendon As wBridgeTendon

    Private ReadOnly Property SuperSection As cBridgeSection Implements cBridge.SuperSection
        Get
            Return m_SuperSection
        End Get
    End Property

    Private ReadOnly Property CrossDiaphragm As cBridgeCrossDiaphragm Implements cBridge.CrossDiaphragm
        Get
            Return m_CrossDiaphragm
        End Get
    End Property

    Private ReadOnly Property BridgeGroup As cBridgeGroup Implements cBridge.BridgeGroup
        Get
            Return m_BridgeGroup
        End Get
    End Property

    Private ReadOnly Property BridgeTendon As cBridgeTendon Implements cBridge.BridgeTendon
        Get
            Return m_BridgeTendon
        End Get
    End Property

    Private Function Count() As Integer Implements cBridge.Count
        Count = ObjInner.Count()
    End Function

    Private Function GetNameList(ByRef NumberNames As Integer, ByRef BridgeName() As String) As Integer Implements cBridge.GetNameList
        GetNameList = ObjInner.GetNameList(NumberNames, BridgeName)
    End Function

    Private Function Add(Name As String, Type As eBridgeObjectType, LayoutLine As String) As Integer Implements cBridge.Add
        Add = ObjInner.Add(Name, Type, LayoutLine)
    End Function

    Private Function SetBridgeLayoutLine(Name As String, LayoutLine As String) As Integer Implements cBridge.SetBridgeLayoutLine
        SetBridgeLayoutLine = ObjInner.SetBridgeLayoutLine(Name, LayoutLine)
    End Function

    Private Function GetBridgeLayoutLine(Name As String, ByRef LayoutLine As String) As Integer Implements cBridge.GetBridgeLayoutLine
        GetBridgeLayoutLine = ObjInner.GetBridgeLayoutLine(Name, LayoutLine)
    End Function

    Private Function SetBridgeSpanSection(Name As String, Span As Integer, SectionName As String) As Integer Implements cBridge.SetBridgeSpanSection
        SetBridgeSpanSection = ObjInner.SetBridgeSpanSection(Name, Span, SectionName)
    End Function

    Private Function GetBridgeSpanSections(Name As String, ByRef NumberSpans As Integer, ByRef SectionName() As String) As Integer Implements cBridge.GetBridgeSpanSections
        GetBridgeSpanSections = ObjInner.GetBridgeSpanSections(Name, NumberSpans, SectionName)
    End Function

    Private Function SetSpansGeneral(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer Implements cBridge.SetSpansGeneral
        SetSpansGeneral = ObjInner.SetSpansGeneral(Name, StartStation, NumberSpans, SpanName, Length)
    End Function

    Private Function GetSpansGeneral(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String, ByRef Length() As Double) As Integer Implements cBridge.GetSpansGeneral
        GetSpansGeneral = ObjInner.GetSpansGeneral(Name, StartStation, NumberSpans, SpanName, Length)
    End Function

    Private Function SetSpansSegmental(Name As String, StartStation As Double, NumberSpans As Integer, ByRef SpanName() As String) As Integer Implements cBridge.SetSpansSegmental
        SetSpansSegmental = ObjInner.SetSpansSegmental(Name, StartStation, NumberSpans, SpanName)
    End Function

    Private Function GetSpansSegmental(Name As String, ByRef StartStation As Double, ByRef NumberSpans As Integer, ByRef SpanName() As String) As Integer Implements cBridge.GetSpansSegmental
        GetSpansSegmental = ObjInner.GetSpansSegmental(Name, StartStation, NumberSpans, SpanName)
    End Function

    'V11
    Private Function SetSpanSegments(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer Implements cBridge.SetSpanSegments
        SetSpanSegments = ObjInner.SetSpanSegments(BridgeObj, NumberSegments, SegmentName, Length)
    End Function

    Private Function GetSpanSegments(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double) As Integer Implements cBridge.GetSpanSegments
        GetSpanSegments = ObjInner.GetSpanSegments(BridgeObj, NumberSegments, SegmentName, Length)
    End Function

    'v12.5
    Private Function SetSpanSegments_1(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, Method() As eBridgeSegmentConstructionMethod) As Integer Implements cBridge.SetSpanSegments_1
        SetSpanSegments_1 = ObjInner.SetSpanSegments_1(BridgeObj, NumberSegments, SegmentName, Length, Method)
    End Function

    Private Function GetSpanSegments_1(BridgeObj As String, ByRef NumberSegments() As Integer, ByRef SegmentName() As String, ByRef Length() As Double, ByRef Method() As eBridgeSegmentConstructionMethod) As Integer Implements cBridge.GetSpanSegments_1
        GetSpanSegments_1 = ObjInner.GetSpanSegments_1(BridgeObj, NumberSegments, SegmentName, Length, Method)
    End Function

    Private Function SetSpanSupports(BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer Implements cBridge.SetSpanSupports
        SetSpanSupports = ObjInner.SetSpanSupports(BridgeObj, SupportType, SupportName)
    End Function

    Private Function GetSpanSupports(BridgeObj As String, ByRef SupportType() As Integer, ByRef SupportName() As String) As Integer Implements cBridge.GetSpanSupports
        GetSpanSupports = ObjInner.GetSpanSupports(BridgeObj, SupportType, SupportName)
    End Function

    'v11
    Private Function SetUserPoint(Name As String, SpanName As String, Distance As Double, Bearing As String, Optional Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.SetUserPoint
        SetUserPoint = ObjInner.SetUserPoint(Name, SpanName, Distance, Bearing, Type)
    End Function

    'v11
    Private Function GetUserPoints(Name As String, SpanName As String, ByRef Count As Integer, ByRef Distance() As Double, ByRef Bearing() As String, Optional ByRef Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.GetUserPoints
        GetUserPoints = ObjInner.GetUserPoints(Name, SpanName, Count, Distance, Bearing, Type)
    End Function

    'v11
    Private Function DeleteUserPoints(Name As String, SpanName As String, Optional Type As eBridgeObjectUserPointType = eBridgeObjectUserPointType.General) As Integer Implements cBridge.DeleteUserPoints
        DeleteUserPoints = ObjInner.DeleteUserPoints(Name, SpanName, Type)
    End Function

    'v11.1
    Private Function SetBridgeUpdateData(Name As String, Action As Integer, ModelType As Integer, MaxDeckSegLength As Double, MaxCapSegLength As Double, MaxColSegLength As Double, SubMeshSize As Double) As Integer Implements cBridge.SetBridgeUpdateData
        SetBridgeUpdateData = ObjInner.SetBridgeUpdateData(Name, Action, ModelType, MaxDeckSegLength, MaxCapSegLength, MaxColSegLength, SubMeshSize)
    End Function

    'v11.1
    Private Function GetBridgeUpdateData(Name As String, ByRef LinkedModelExists As Boolean, ByRef ModelType As Integer, ByRef MaxDeckSegLength As Double, ByRef MaxCapSegLength As Double, ByRef MaxColSegLength As Double, ByRef SubMeshSize As Double) As Integer Implements cBridge.GetBridgeUpdateData
        GetBridgeUpdateData = ObjInner.GetBridgeUpdateData(Name, LinkedModelExists, ModelType, MaxDeckSegLength, MaxCapSegLength, MaxColSegLength, SubMeshSize)
    End Function

    'v11.2
    Private Function SetStructuralModelOption(Name As String, ModelOption As Integer) As Integer Implements cBridge.SetStructuralModelOption
        SetStructuralModelOption = ObjInner.SetStructuralModelOption(Name, ModelOption)
    End Function

    'v11.2
    Private Function GetStructuralModelOption(Name As String, ByRef ModelOption As Integer) As Integer Implements cBridge.GetStructuralModelOption
        GetStructuralModelOption = ObjInner.GetStructuralModelOption(Name, ModelOption)
    End Function

    'v11.3
    Private Function GetBridgeUpdateForAnalysisFlag() As Boolean Implements cBridge.GetBridgeUpdateForAnalysisFlag
        GetBridgeUpdateForAnalysisFlag = ObjInner.GetBridgeUpdateForAnalysisFlag()
    End Function

    'v11.3
    Private Function SetBridgeUpdateForAnalysisFlag(ByRef Value As Boolean) As Integer Implements cBridge.SetBridgeUpdateForAnalysisFlag
        SetBridgeUpdateForAnalysisFlag = ObjInner.SetBridgeUpdateForAnalysisFlag(Value)
    End Function

    'v13
    Private Function SetTravelers(Name As String, NumberTravelers As Integer, TravelerNames() As String) As Integer Implements cBridge.SetTravelers
        SetTravelers = ObjInner.SetTravelers(Name, NumberTravelers, TravelerNames)
    End Function

    'v13
    Private Function GetTravelers(Name As String, ByRef NumberTravelers As Integer, ByRef TravelerNames() As String) As Integer Implements cBridge.GetTravelers
        GetTravelers = ObjInner.GetTravelers(Name, NumberTravelers, TravelerNames)
    End Function

    'v13
    Private Function SetSegmentErection(Name As String, SegmentName As String, ErectionType As Integer, NumberSupports As Integer, SupportNames() As String) As Integer Implements cBridge.SetSegmentErection
        SetSegmentErection = ObjInner.SetSegmentErection(Name, SegmentName, ErectionType, NumberSupports, SupportNames)
    End Function

    'v13
    Private Function GetSegmentErection(Name As String, ByRef SegmentName As String, ByRef ErectionType As Integer, ByRef NumberSupports As Integer, ByRef SupportNames() As String) As Integer Implements cBridge.GetSegmentErection
        GetSegmentErection = ObjInner.GetSegmentErection(Name, SegmentName, ErectionType, NumberSupports, SupportNames)
    End Function

    Sub New(objInner As Object)
        MyBase.New(objInner)
        m_CrossDiaphragm = New wBridgeCrossDiaphragm(ObjInner.CrossDiaphragm)
        m_SuperSection = New wBridgeSection(ObjInner.SuperSection)
        m_BridgeGroup = New wBridgeGroup(ObjInner.BridgeGroup)
        m_BridgeTendon = New wBridgeTendon(ObjInner.BridgeTendon)
    End Sub
    Sub New(channelName As String) 'Client
        MyBase.New(channelName)
        m_CrossDiaphragm = New wBridgeCrossDiaphragm(channelName)
        m_SuperSection = New wBridgeSection(channelName)
        m_BridgeGroup = New wBridgeGroup(channelName)
        m_BridgeTendon = New wBridgeTendon(channelName)
    End Sub
End Class
