''' <summary>
''' Forwards queries on named cuts, such as stress points, rebar, tendons, web and slab coordinates
''' and section values, to the object held as ObjInner. The inner call's integer is returned
''' unchanged. Each plain wrapper here has a result wrapper, except wBASConcBox; the result wrapper
''' adds force or stress calls and builds its child wrapper once in its constructor. When built from
''' an object, the child comes from the inner object's matching property. When built from a channel
''' name, the child gets the same name. ByRef outputs, arrays included, pass through, so the inner
''' call can fill or replace the caller's variables.
''' </summary>
Friend Class wBASConcBox
    Inherits cWrapper(Of cBASConcBox)
    Implements cBASConcBox
    ''' <summary>
    ''' Count is the only output. The name, cut index and web index are forwarded as given, with no
    ''' range check here.
    ''' </summary>
    Private Function cBASConcBox_CountSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByRef Count As Integer) As Integer Implements cBASConcBox.CountSuperCutWebStressPoint
        Return Me.ObjInner.CountSuperCutWebStressPoint(Name, CutIndex, WebIndex, Count)
    End Function
    ''' <summary>
    ''' Returns a material name, a count and five ByRef arrays from one inner call. Since the arrays
    ''' may be replaced outright, pre-sizing them gives no guarantee of their size afterwards.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX As Double(), ByRef RebarY As Double(), ByRef DType As Integer(), ByRef RebarSize As String(), ByRef NumberBars As Integer()) As Integer Implements cBASConcBox.GetSuperCutGirderRebarLong
        Return Me.ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    ''' <summary>
    ''' DistBefore and DistAfter are inputs passed by value, while Mat and RebarTransV are the
    ''' outputs the inner call writes.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer Implements cBASConcBox.GetSuperCutGirderRebarTransv
        Return Me.ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, Mat, RebarTransV)
    End Function
    ''' <summary>
    ''' Y and AboveY are forwarded by value. YCG, Area and Inertia come back as three outputs of the
    ''' same call.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer Implements cBASConcBox.GetSuperCutSectionPropsAtY
        Return Me.ObjInner.GetSuperCutSectionPropsAtY(Name, CutIndex, Y, AboveY, YCG, Area, Inertia)
    End Function
    ''' <summary>
    ''' Item is an integer selector forwarded unchanged. Its meaning and valid range are decided by
    ''' the inner object.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutSectionValues
        Return Me.ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Works like GetSuperCutSectionValues, with three more by-value inputs, Ct, Cw and Cb, placed
    ''' before the Value output.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutSectionValues_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByVal Ct As Double, ByVal Cw As Double, ByVal Cb As Double, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutSectionValues_1
        Return Me.ObjInner.GetSuperCutSectionValues_1(Name, CutIndex, Item, Ct, Cw, Cb, Value)
    End Function
    ''' <summary>
    ''' Status and the four Y values are all outputs written by the inner call for the given X.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer Implements cBASConcBox.GetSuperCutSlabCoordsAtX
        Return Me.ObjInner.GetSuperCutSlabCoordsAtX(Name, CutIndex, X, Status, Y1, Y2, Y3, Y4)
    End Function
    ''' <summary>
    ''' Takes one PointIndex per call. X, Y, MatProp, Location and Note are the outputs for that
    ''' index.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcBox.GetSuperCutStressPoint
        Return Me.ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' Two string outputs, BridgeTendon and TendonObj, come back for one tendon index.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcBox.GetSuperCutTendonNames
        Return Me.ObjInner.GetSuperCutTendonNames(Name, CutIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    ''' <summary>
    ''' Combines a tendon index with an Item selector, and a single Double comes back through Value.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutTendonValues
        Return Me.ObjInner.GetSuperCutTendonValues(Name, CutIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' NumberWebs and three ByRef arrays come back together, and the inner call may replace those
    ''' arrays.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut As Boolean(), ByRef WebLeft As Double(), ByRef WebRight As Double()) As Integer Implements cBASConcBox.GetSuperCutWebCoordsAtY
        Return Me.ObjInner.GetSuperCutWebCoordsAtY(Name, CutIndex, Y, NumberWebs, WebIsCut, WebLeft, WebRight)
    End Function
    ''' <summary>
    ''' Unlike GetSuperCutStressPoint, this takes a WebIndex as well and has no Location output.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer Implements cBASConcBox.GetSuperCutWebStressPoint
        Return Me.ObjInner.GetSuperCutWebStressPoint(Name, CutIndex, WebIndex, PointIndex, X, Y, MatProp, Note)
    End Function
    ''' <summary>
    ''' Combines a web index with an Item selector, and both are forwarded unchanged.
    ''' </summary>
    Private Function cBASConcBox_GetSuperCutWebValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutWebValues
        Return Me.ObjInner.GetSuperCutWebValues(Name, CutIndex, WebIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Builds the wrapper around an existing object. No result wrapper in this file creates this
    ''' class, and it builds no child wrapper of its own.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Builds the wrapper from a channel name, passed straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Girder-indexed counterpart of the cut queries. Most methods take a GirderIndex right after
''' CutIndex and forward it unchanged. The exceptions are GetSuperCutSectionValues and
''' GetSuperCutWebCoordsAtY, which take no girder index. wBASConcBox2Result creates one instance and
''' returns it through its BASConcBox2 property.
''' </summary>
Friend Class wBASConcBox2
    Inherits cWrapper(Of cBASConcBox2)
    Implements cBASConcBox2
    ''' <summary>
    ''' CountPoint is the only output, given for one girder of one cut.
    ''' </summary>
    Private Function cBASConcBox2_CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcBox2.CountSuperCutStressPointGirder
        Return Me.ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, CountPoint)
    End Function
    ''' <summary>
    ''' Item is forwarded with the girder index and sname receives the result. The meaning and range
    ''' of Item rest with the inner object.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer Implements cBASConcBox2.GetSuperCutGirderNames
        Return Me.ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, sname)
    End Function
    ''' <summary>
    ''' Forwards the girder index along with the cut. The mat output and the five arrays are written
    ''' by the inner call and may be replaced wholesale.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX As Double(), ByRef RebarY As Double(), ByRef DType As Integer(), ByRef RebarSize As String(), ByRef NumberBars As Integer()) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarLong
        Return Me.ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    ''' <summary>
    ''' DistBefore and DistAfter go in by value, and mat and RebarTransv come out.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarTransv
        Return Me.ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, mat, RebarTransv)
    End Function
    ''' <summary>
    ''' Takes a GirderIndex ahead of TendonIndex, unlike the tendon name query in wBASConcBox.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcBox2.GetSuperCutGirderTendonNames
        Return Me.ObjInner.GetSuperCutGirderTendonNames(Name, CutIndex, GirderIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    ''' <summary>
    ''' Name, cut, girder, tendon and Item go in, and a single Double comes back through Value.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderTendonValues
        Return Me.ObjInner.GetSuperCutGirderTendonValues(Name, CutIndex, GirderIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Girder-level counterpart of GetSuperCutSectionValues below, using the same pattern of Item
    ''' in and Value out.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderValues
        Return Me.ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Section-level query with no girder index, forwarded as in the other wrappers.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutSectionValues
        Return Me.ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Returns one stress point of one girder, and unlike GetSuperCutWebStressPoint it keeps a
    ''' Location output.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcBox2.GetSuperCutStressPointGirder
        Return Me.ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, PointIndex, x, y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' Takes no girder index, only the cut and y. NumberWebs and three arrays come back, and the
    ''' inner call may replace those arrays.
    ''' </summary>
    Private Function cBASConcBox2_GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut As Boolean(), ByRef WebLeft As Double(), ByRef WebRight As Double()) As Integer Implements cBASConcBox2.GetSuperCutWebCoordsAtY
        Return Me.ObjInner.GetSuperCutWebCoordsAtY(Name, CutIndex, y, NumberWebs, WebIsCut, WebLeft, WebRight)
    End Function
    ''' <summary>
    ''' Object route, used by wBASConcBox2Result with the value of its inner object's BASConcBox2
    ''' property.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Name route, used by wBASConcBox2Result with the same channel name it was given.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Adds girder force and stress result calls, and carries a wBASConcBox2 created once in the
''' constructor.
''' </summary>
Friend Class wBASConcBox2Result
    Inherits cWrapper(Of cBASConcBox2Result)
    Implements cBASConcBox2Result
    ''' <summary>
    ''' Assigned only in the two constructors, so the property below returns the same child on every
    ''' read.
    ''' </summary>
    Private m_BASConcBox2 As wBASConcBox2
    ''' <summary>
    ''' Exposes the stored wrapper instance through the interface type cBASConcBox2, rather than the
    ''' raw inner object.
    ''' </summary>
    Private ReadOnly Property cBASConcBox2Result_BASConcBox2() As cBASConcBox2 Implements cBASConcBox2Result.BASConcBox2
        Get
            Return Me.m_BASConcBox2
        End Get
    End Property
    ''' <summary>
    ''' Six Boolean flags and ResponseType are inputs, while NumberResults and nine ByRef arrays are
    ''' outputs. Nothing here checks the combination of flags before forwarding, so any of them may
    ''' be False.
    ''' </summary>
    Private Function cBASConcBox2Result_BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef F1 As Double(), ByRef F2 As Double(), ByRef F3 As Double(), ByRef M1 As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer Implements cBASConcBox2Result.BridgeSuperCutForcesGirder
        Return Me.ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function
    ''' <summary>
    ''' StressAveraging and PointIndex are by-value inputs. The four arrays are outputs that may
    ''' come back replaced, with NumberResults alongside them.
    ''' </summary>
    Private Function cBASConcBox2Result_BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef Stress As Double()) As Integer Implements cBASConcBox2Result.BridgeSuperCutLongitStressGirder
        Return Me.ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, StressAveraging, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function
    ''' <summary>
    ''' Object route: wraps the given object and then derives the child wrapper from it.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        ' VB requires MyBase.New to come first, so the child is built only after the base
        ' constructor has run. CObj gives the argument the type Object, so the constructor taking
        ' Object is chosen rather than the one taking a String.
        Me.m_BASConcBox2 = New wBASConcBox2(CObj(Me.ObjInner.BASConcBox2))
    End Sub
    ''' <summary>
    ''' Name route: the child gets the same channel name, so ObjInner is not read while building it.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        Me.m_BASConcBox2 = New wBASConcBox2(channelName)
    End Sub
End Class

''' <summary>
''' Single-section counterpart without girder or web indexes. Its queries take only the name and cut
''' index, plus inputs specific to each query. wBASConcSlabResult creates one instance and returns
''' it through BASConcSlab.
''' </summary>
Friend Class wBASConcSlab
    Inherits cWrapper(Of cBASConcSlab)
    Implements cBASConcSlab
    ''' <summary>
    ''' CountPoint is written by the inner call. No girder index is taken, unlike the girder count
    ''' in wBASConcBox2.
    ''' </summary>
    Private Function cBASConcSlab_CountSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcSlab.CountSuperCutStressPoint
        Return Me.ObjInner.CountSuperCutStressPoint(Name, CutIndex, CountPoint)
    End Function
    ''' <summary>
    ''' Despite Girder in its name, this takes no girder index. Its outputs match the other rebar
    ''' calls in this file, and the arrays may be replaced.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX As Double(), ByRef RebarY As Double(), ByRef DType As Integer(), ByRef RebarSize As String(), ByRef NumberBars As Integer()) As Integer Implements cBASConcSlab.GetSuperCutGirderRebarLong
        Return Me.ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    ''' <summary>
    ''' This also takes no girder index. DistBefore and DistAfter are by-value inputs, while Mat and
    ''' RebarTransV are outputs.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer Implements cBASConcSlab.GetSuperCutGirderRebarTransv
        Return Me.ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, DistBefore, DistAfter, Mat, RebarTransV)
    End Function
    ''' <summary>
    ''' Y and AboveY go in by value, and YCG, Area and Inertia come back, with the same signature
    ''' and forwarding as the wBASConcBox version.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer Implements cBASConcSlab.GetSuperCutSectionPropsAtY
        Return Me.ObjInner.GetSuperCutSectionPropsAtY(Name, CutIndex, Y, AboveY, YCG, Area, Inertia)
    End Function
    Private Function cBASConcSlab_GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSlab.GetSuperCutSectionValues
        Return Me.ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Status and Y1 to Y4 are outputs written for the given X.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer Implements cBASConcSlab.GetSuperCutSlabCoordsAtX
        Return Me.ObjInner.GetSuperCutSlabCoordsAtX(Name, CutIndex, X, Status, Y1, Y2, Y3, Y4)
    End Function
    ''' <summary>
    ''' PointIndex goes in, and X, Y, MatProp, Location and Note come back for that point.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcSlab.GetSuperCutStressPoint
        Return Me.ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' Tendon name query with a tendon index and no girder index.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcSlab.GetSuperCutTendonNames
        Return Me.ObjInner.GetSuperCutTendonNames(Name, CutIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    ''' <summary>
    ''' The tendon index and Item go in, and a single Double comes back through Value.
    ''' </summary>
    Private Function cBASConcSlab_GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSlab.GetSuperCutTendonValues
        Return Me.ObjInner.GetSuperCutTendonValues(Name, CutIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Object route, used by wBASConcSlabResult with its inner object's BASConcSlab value.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Name route, used by wBASConcSlabResult with its own channel name.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Adds a single longitudinal stress call, and carries a wBASConcSlab built once in the
''' constructor.
''' </summary>
Friend Class wBASConcSlabResult
    Inherits cWrapper(Of cBASConcSlabResult)
    Implements cBASConcSlabResult
    ''' <summary>
    ''' Assigned only in the constructors, so BASConcSlab returns the same instance each time.
    ''' </summary>
    Private m_BASConcSlab As wBASConcSlab
    Private ReadOnly Property cBASConcSlabResult_BASConcSlab() As cBASConcSlab Implements cBASConcSlabResult.BASConcSlab
        Get
            Return Me.m_BASConcSlab
        End Get
    End Property
    ''' <summary>
    ''' Takes a PointIndex but, unlike the girder stress calls, no GirderIndex or StressAveraging.
    ''' NumberResults and four arrays come back.
    ''' </summary>
    Private Function cBASConcSlabResult_BridgeSuperCutLongitStress(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef Stress As Double()) As Integer Implements cBASConcSlabResult.BridgeSuperCutLongitStress
        Return Me.ObjInner.BridgeSuperCutLongitStress(Name, CutIndex, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        ' The child is built from the inner object's BASConcSlab value, and CObj makes the Object
        ' constructor the one chosen.
        Me.m_BASConcSlab = New wBASConcSlab(CObj(Me.ObjInner.BASConcSlab))
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        ' The child receives the same channel name, so ObjInner is not read on this route.
        Me.m_BASConcSlab = New wBASConcSlab(channelName)
    End Sub
End Class

''' <summary>
''' Has the same member list and forwarding as wBASConcBox2: girder-indexed queries plus section
''' values and web coordinates. wBASConcSolidResult creates one instance for its BASConcSolid
''' property.
''' </summary>
Friend Class wBASConcSolid
    Inherits cWrapper(Of cBASConcSolid)
    Implements cBASConcSolid
    ''' <summary>
    ''' CountPoint comes back for one girder of one cut.
    ''' </summary>
    Private Function cBASConcSolid_CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcSolid.CountSuperCutStressPointGirder
        Return Me.ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, CountPoint)
    End Function
    ''' <summary>
    ''' Item is forwarded with the girder index and sname receives the result.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer Implements cBASConcSolid.GetSuperCutGirderNames
        Return Me.ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, sname)
    End Function
    ''' <summary>
    ''' The mat output and the five ByRef arrays are written by the inner call and may be replaced.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX As Double(), ByRef RebarY As Double(), ByRef DType As Integer(), ByRef RebarSize As String(), ByRef NumberBars As Integer()) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarLong
        Return Me.ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    Private Function cBASConcSolid_GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarTransv
        Return Me.ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, mat, RebarTransv)
    End Function
    ''' <summary>
    ''' Both the girder index and the tendon index are forwarded, and two string outputs come back.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcSolid.GetSuperCutGirderTendonNames
        Return Me.ObjInner.GetSuperCutGirderTendonNames(Name, CutIndex, GirderIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    Private Function cBASConcSolid_GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderTendonValues
        Return Me.ObjInner.GetSuperCutGirderTendonValues(Name, CutIndex, GirderIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Item goes in with the girder index, and a single Double comes back through Value.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderValues
        Return Me.ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function
    Private Function cBASConcSolid_GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutSectionValues
        Return Me.ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Returns x, y, MatProp, Location and Note for one point of one girder.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcSolid.GetSuperCutStressPointGirder
        Return Me.ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, PointIndex, x, y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' Takes no girder index. NumberWebs and three arrays come back.
    ''' </summary>
    Private Function cBASConcSolid_GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut As Boolean(), ByRef WebLeft As Double(), ByRef WebRight As Double()) As Integer Implements cBASConcSolid.GetSuperCutWebCoordsAtY
        Return Me.ObjInner.GetSuperCutWebCoordsAtY(Name, CutIndex, y, NumberWebs, WebIsCut, WebLeft, WebRight)
    End Function
    ''' <summary>
    ''' Object route, used by wBASConcSolidResult with its inner object's BASConcSolid value.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Name route, used by wBASConcSolidResult with its own channel name.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class

''' <summary>
''' Built the same way as wBASConcBox2Result, with girder force and stress calls plus a stored
''' wBASConcSolid child.
''' </summary>
Friend Class wBASConcSolidResult
    Inherits cWrapper(Of cBASConcSolidResult)
    Implements cBASConcSolidResult
    ''' <summary>
    ''' Assigned only in the constructors, so the property returns one instance throughout.
    ''' </summary>
    Private m_BASConcSolid As wBASConcSolid
    Private ReadOnly Property cBASConcSolidResult_BASConcSolid() As cBASConcSolid Implements cBASConcSolidResult.BASConcSolid
        Get
            Return Me.m_BASConcSolid
        End Get
    End Property
    ''' <summary>
    ''' Signature and argument order match the wBASConcBox2Result version. The six flags and
    ''' ResponseType go in, and NumberResults and nine arrays come out.
    ''' </summary>
    Private Function cBASConcSolidResult_BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef F1 As Double(), ByRef F2 As Double(), ByRef F3 As Double(), ByRef M1 As Double(), ByRef M2 As Double(), ByRef M3 As Double()) As Integer Implements cBASConcSolidResult.BridgeSuperCutForcesGirder
        Return Me.ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function
    ''' <summary>
    ''' StressAveraging is a Double forwarded by value with PointIndex, and the outputs mirror the
    ''' wBASConcBox2Result call.
    ''' </summary>
    Private Function cBASConcSolidResult_BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase As String(), ByRef StepType As String(), ByRef StepNum As Double(), ByRef Stress As Double()) As Integer Implements cBASConcSolidResult.BridgeSuperCutLongitStressGirder
        Return Me.ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, StressAveraging, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
        ' Built after the base constructor from the inner object's BASConcSolid value. CObj
        ' converts that value so the Object constructor is chosen.
        Me.m_BASConcSolid = New wBASConcSolid(CObj(Me.ObjInner.BASConcSolid))
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
        ' The same channel name is reused for the child, so no inner object is consulted.
        Me.m_BASConcSolid = New wBASConcSolid(channelName)
    End Sub
End Class
