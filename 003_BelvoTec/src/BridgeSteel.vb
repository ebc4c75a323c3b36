' Exposes steel bridge superstructure data through interface wrappers that forward every call to
' an inner object and return its integer status unchanged. Two result wrappers, one per girder
' family, carry the same cut-force and longitudinal-stress queries. Each result wrapper also
' builds its comp wrapper lazily on first access and caches it in a field. The U comp wrapper
' reads girder geometry, cut sections, stress points, rebar, slab status and stiffeners. Callers
' pass counts and arrays ByRef, and the inner object fills them.
Option Strict Off
Option Explicit On

Friend Class wBASSteelICompResult
    Inherits cWrapper(Of cBASSteelICompResult)

    Implements cBASSteelICompResult


#Region "Properties"

    ''' <summary>
    ''' Caches the child wrapper so it is built at most once per result wrapper. It stays Nothing
    ''' until the property is first read.
    ''' </summary>
    Private m_BASSteelIComp As wBASSteelIComp
    Private ReadOnly Property cBASSteelICompResult_BASSteelIComp() As cBASSteelIComp Implements cBASSteelICompResult.BASSteelIComp
        Get
            ' Only the first read builds the wrapper. Later reads return the same instance, so the
            ' inner property is fetched through SafeProp just once.
            If m_BASSteelIComp Is Nothing Then
                ' SafeProp receives a lambda that selects BASSteelIComp from the inner interface.
                ' The child wrapper is given OAPIVersionNumberGUI rather than the version passed
                ' to this object's constructor.
                m_BASSteelIComp = New wBASSteelIComp(SafeProp(Function(t As cBASSteelICompResult) t.BASSteelIComp), OAPIVersionNumberGUI)
            End If

            Return m_BASSteelIComp
        End Get
    End Property

#End Region

#Region "Interface Functions and Subs"

    ''' <summary>
    ''' The six Result flags choose which force and moment components are requested. NumberResults
    ''' and the nine parallel arrays (load case, step type, step number and six components) come
    ''' back through ByRef, so index i of each array describes the same result row.
    ''' </summary>
    Private Function cBASSteelICompResult_BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASSteelICompResult.BridgeSuperCutForcesGirder
        Return ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    ''' <summary>
    ''' StressInSlab is a ByRef Integer array passed in and out unchanged by this wrapper.
    ''' PointIndex picks one stress point of the girder part, and Stress lines up row by row with
    ''' LoadCase, StepType and StepNum.
    ''' </summary>
    Private Function cBASSteelICompResult_BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASSteelICompResult.BridgeSuperCutLongitStressGirder
        Return ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    ''' <summary>
    ''' This is the extended form of the previous call. It adds SlabTStressLimit as an input and
    ''' SlabCracked as an extra ByRef output array alongside Stress. The earlier signature stays
    ''' available for callers of the shorter form.
    ''' </summary>
    Private Function cBASSteelICompResult_BridgeSuperCutLongitStressGirder_1(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, SlabTStressLimit As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double, ByRef SlabCracked() As Integer) As Integer Implements cBASSteelICompResult.BridgeSuperCutLongitStressGirder_1
        Return ObjInner.BridgeSuperCutLongitStressGirder_1(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, SlabTStressLimit, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress, SlabCracked)
    End Function

#End Region

    ''' <summary>
    ''' Stores the inner object and version through cWrapper. The cached child field starts as
    ''' Nothing, so no inner property is touched at construction.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Mirrors wBASSteelICompResult member for member, but its child is the U comp wrapper. Changes to
''' one result class usually need the same change here.
''' </summary>
Friend Class wBASSteelUCompResult
    Inherits cWrapper(Of cBASSteelUCompResult)

    Implements cBASSteelUCompResult


#Region "Properties"

    Private m_BASSteelUComp As wBASSteelUComp
    Private ReadOnly Property cBASSteelUCompResult_BASSteelUComp() As cBASSteelUComp Implements cBASSteelUCompResult.BASSteelUComp
        Get
            If m_BASSteelUComp Is Nothing Then
                m_BASSteelUComp = New wBASSteelUComp(SafeProp(Function(t As cBASSteelUCompResult) t.BASSteelUComp), OAPIVersionNumberGUI)
            End If

            Return m_BASSteelUComp
        End Get
    End Property

#End Region

#Region "Interface Functions and Subs"

    Private Function cBASSteelUCompResult_BridgeSuperCutForcesGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ResultF1 As Boolean, ResultF2 As Boolean, ResultF3 As Boolean, ResultM1 As Boolean, ResultM2 As Boolean, ResultM3 As Boolean, ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASSteelUCompResult.BridgeSuperCutForcesGirder
        Return ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function

    Private Function cBASSteelUCompResult_BridgeSuperCutLongitStressGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASSteelUCompResult.BridgeSuperCutLongitStressGirder
        Return ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function

    ''' <summary>
    ''' Adds SlabTStressLimit as an input and SlabCracked as an output compared with the plain
    ''' stress call, with everything else forwarded in the same order.
    ''' </summary>
    Private Function cBASSteelUCompResult_BridgeSuperCutLongitStressGirder_1(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, StressAveraging As Double, ByRef StressInSlab() As Integer, SlabTStressLimit As Double, PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double, ByRef SlabCracked() As Integer) As Integer Implements cBASSteelUCompResult.BridgeSuperCutLongitStressGirder_1
        Return ObjInner.BridgeSuperCutLongitStressGirder_1(Name, CutIndex, GirderIndex, GirderPart, StressAveraging, StressInSlab, SlabTStressLimit, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress, SlabCracked)
    End Function

#End Region

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Wraps the U comp interface only. Each method forwards its arguments in order and returns the
''' inner integer status, with no checking or conversion of indexes here.
''' </summary>
Friend Class wBASSteelUComp
    Inherits cWrapper(Of cBASSteelUComp)

    Implements cBASSteelUComp


#Region "Interface Functions and Subs"

    ''' <summary>
    ''' CountPoint comes back ByRef. It is the number of stress points for this girder part, which a
    ''' caller can use as the range of PointIndex values.
    ''' </summary>
    Private Function cBASSteelUComp_CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASSteelUComp.CountSuperCutStressPointGirder
        Return ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, CountPoint)
    End Function

    ''' <summary>
    ''' Count and five parallel ByRef arrays (span, distance along girder, side, skew, diaphragm
    ''' property name) describe each cross diaphragm on the given girder.
    ''' </summary>
    Private Function cBASSteelUComp_GetCrossDiaphragms(Name As String, GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer Implements cBASSteelUComp.GetCrossDiaphragms
        Return ObjInner.GetCrossDiaphragms(Name, GirderIndex, Count, SpanNumber, GirderDist, Side, Skew, DiaphProperty)
    End Function

    Private Function cBASSteelUComp_GetGirderDistance(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer Implements cBASSteelUComp.GetGirderDistance
        Return ObjInner.GetGirderDistance(Name, CutIndex, GirderIndex, Span, GirderDistance)
    End Function

    ''' <summary>
    ''' SpanCount returns ByRef alongside Length, which holds one length per span for the girder.
    ''' </summary>
    Private Function cBASSteelUComp_GetGirderLength(Name As String, GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer Implements cBASSteelUComp.GetGirderLength
        Return ObjInner.GetGirderLength(Name, GirderIndex, SpanCount, Length)
    End Function

    ''' <summary>
    ''' LoadCase and StepNum pick the analysis step. Status is returned ByRef as an Integer code.
    ''' </summary>
    Private Function cBASSteelUComp_GetSlabStatusAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, LoadCase As String, StepNum As Double, ByRef Status As Integer) As Integer Implements cBASSteelUComp.GetSlabStatusAtGirder
        Return ObjInner.GetSlabStatusAtGirder(Name, CutIndex, GirderIndex, LoadCase, StepNum, Status)
    End Function

    Private Function cBASSteelUComp_GetSpanGirderNames(Name As String, Span As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As String) As Integer Implements cBASSteelUComp.GetSpanGirderNames
        Return ObjInner.GetSpanGirderNames(Name, Span, GirderIndex, Item, Value)
    End Function

    Private Function cBASSteelUComp_GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASSteelUComp.GetSuperCutGirderNames
        Return ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, SName)
    End Function

    ''' <summary>
    ''' Mat is a single ByRef string for the cut. RebarCount sizes the five parallel arrays of
    ''' coordinates, DType, size and bar count.
    ''' </summary>
    Private Function cBASSteelUComp_GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASSteelUComp.GetSuperCutGirderRebarLong
        Return ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function

    ''' <summary>
    ''' Same as the plain rebar call but with an extra AreaFactor array, parallel to the others.
    ''' </summary>
    Private Function cBASSteelUComp_GetSuperCutGirderRebarLong_1(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASSteelUComp.GetSuperCutGirderRebarLong_1
        Return ObjInner.GetSuperCutGirderRebarLong_1(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars, AreaFactor)
    End Function

    ''' <summary>
    ''' Item selects which single Double value is returned for the girder at the cut. The same
    ''' Item-and-Value pattern is used by GetSuperCutSectionValues and GetTopFlangeInfo.
    ''' </summary>
    Private Function cBASSteelUComp_GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelUComp.GetSuperCutGirderValues
        Return ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function

    Private Function cBASSteelUComp_GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelUComp.GetSuperCutSectionValues
        Return ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function

    ''' <summary>
    ''' PointIndex selects one stress point. Its coordinates, material, Integer location code and
    ''' note string come back ByRef.
    ''' </summary>
    Private Function cBASSteelUComp_GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASSteelUComp.GetSuperCutStressPointGirder
        Return ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, GirderPart, PointIndex, X, Y, MatProp, Location, Note)
    End Function

    Private Function cBASSteelUComp_GetTopFlangeInfo(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelUComp.GetTopFlangeInfo
        Return ObjInner.GetTopFlangeInfo(Name, CutIndex, GirderIndex, Item, Value)
    End Function

    ''' <summary>
    ''' NumberItems sizes the four parallel arrays of vertical location, area and two inertias.
    ''' </summary>
    Private Function cBASSteelUComp_GetLongStiffAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef NumberItems As Integer, ByRef VertLocation() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer Implements cBASSteelUComp.GetLongStiffAtGirder
        Return ObjInner.GetLongStiffAtGirder(Name, CutIndex, GirderIndex, NumberItems, VertLocation, Area, Ixx, Iyy)
    End Function

    ''' <summary>
    ''' Like the previous call but for bottom-flange stiffeners. It reports horizontal location and
    ''' yCG instead of a single vertical location.
    ''' </summary>
    Private Function cBASSteelUComp_GetLongStiffBotFlangeAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef NumberItems As Integer, ByRef HorizLocation() As Double, ByRef yCG() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer Implements cBASSteelUComp.GetLongStiffBotFlangeAtGirder
        Return ObjInner.GetLongStiffBotFlangeAtGirder(Name, CutIndex, GirderIndex, NumberItems, HorizLocation, yCG, Area, Ixx, Iyy)
    End Function

#End Region

    ''' <summary>
    ''' Has no cached children, so construction only hands the inner object and version to cWrapper.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
