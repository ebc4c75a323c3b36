''' <summary>
''' Forwards section-cut queries and cut results from three interfaces to their inner objects,
''' returning each inner Integer status unchanged and delivering every real output through ByRef
''' parameters. wBASConcBox and wBASConcBox2 are plain pass-through wrappers with no version gates.
''' wBASConcBox2Result adds two result queries that fill parallel arrays of load case, step and
''' value, plus a BASConcBox2 property that builds a wBASConcBox2 on first use and then reuses it.
''' Every call names its target by Name and CutIndex, and most add a girder, web, tendon or point
''' index; the wrappers range-check none of these.
''' </summary>
Friend Class wBASConcBox
    Inherits cWrapper(Of cBASConcBox)
    Implements cBASConcBox

    ''' <summary>
    ''' The count is delivered through the ByRef Count argument; the return value stays the inner
    ''' status code.
    ''' </summary>
    Private Function CountSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByRef Count As Integer) As Integer Implements cBASConcBox.CountSuperCutWebStressPoint
        Return ObjInner.CountSuperCutWebStressPoint(Name, CutIndex, WebIndex, Count)
    End Function
    ''' <summary>
    ''' Mat, RebarCount and five arrays (RebarX, RebarY, DType, RebarSize, NumberBars) all come from
    ''' one inner call; being ByRef, the arrays may be replaced by the inner object rather than
    ''' filled in place.
    ''' </summary>
    Private Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASConcBox.GetSuperCutGirderRebarLong
        Return ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    ''' <summary>
    ''' Same argument list as GetSuperCutGirderRebarLong with AreaFactor appended, forwarded in the
    ''' same order.
    ''' </summary>
    Private Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASConcBox.GetSuperCutGirderRebarLong_1
        Return ObjInner.GetSuperCutGirderRebarLong_1(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars, AreaFactor)
    End Function
    ''' <summary>
    ''' DistBefore and DistAfter are ByVal inputs; only Mat and RebarTransV come back to the caller.
    ''' </summary>
    Private Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef Mat As String, ByRef RebarTransV As Double) As Integer Implements cBASConcBox.GetSuperCutGirderRebarTransv
        Return ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, Mat, RebarTransV)
    End Function
    ''' <summary>
    ''' Y and AboveY are forwarded as given; YCG, Area and Inertia are the three outputs.
    ''' </summary>
    Private Function GetSuperCutSectionPropsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByVal AboveY As Boolean, ByRef YCG As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer Implements cBASConcBox.GetSuperCutSectionPropsAtY
        Return ObjInner.GetSuperCutSectionPropsAtY(Name, CutIndex, Y, AboveY, YCG, Area, Inertia)
    End Function
    ''' <summary>
    ''' Item is passed through with no range check, and the selected value arrives in Value.
    ''' </summary>
    Private Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutSectionValues
        Return ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' The _1 overload inserts Ct, Cw and Cb as ByVal inputs between Item and Value.
    ''' </summary>
    Private Function GetSuperCutSectionValues_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByVal Ct As Double, ByVal Cw As Double, ByVal Cb As Double, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutSectionValues_1
        Return ObjInner.GetSuperCutSectionValues_1(Name, CutIndex, Item, Ct, Cw, Cb, Value)
    End Function
    ''' <summary>
    ''' Status and the four Y values are all written by the inner call; the wrapper does not
    ''' interpret Status.
    ''' </summary>
    Private Function GetSuperCutSlabCoordsAtX(ByVal Name As String, ByVal CutIndex As Integer, ByVal X As Double, ByRef Status As Integer, ByRef Y1 As Double, ByRef Y2 As Double, ByRef Y3 As Double, ByRef Y4 As Double) As Integer Implements cBASConcBox.GetSuperCutSlabCoordsAtX
        Return ObjInner.GetSuperCutSlabCoordsAtX(Name, CutIndex, X, Status, Y1, Y2, Y3, Y4)
    End Function
    ''' <summary>
    ''' PointIndex is forwarded unchanged; X, Y, MatProp, Location and Note are all outputs.
    ''' </summary>
    Private Function GetSuperCutStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcBox.GetSuperCutStressPoint
        Return ObjInner.GetSuperCutStressPoint(Name, CutIndex, PointIndex, X, Y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' TendonIndex here has the same position as in GetSuperCutTendonValues, which takes the same
    ''' Name, CutIndex and TendonIndex plus an Item.
    ''' </summary>
    Private Function GetSuperCutTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcBox.GetSuperCutTendonNames
        Return ObjInner.GetSuperCutTendonNames(Name, CutIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    Private Function GetSuperCutTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutTendonValues
        Return ObjInner.GetSuperCutTendonValues(Name, CutIndex, TendonIndex, Item, Value)
    End Function
    ''' <summary>
    ''' NumberWebs comes back together with the three arrays WebIsCut, WebLeft and WebRight from a
    ''' single inner call.
    ''' </summary>
    Private Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal Y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer Implements cBASConcBox.GetSuperCutWebCoordsAtY
        Return ObjInner.GetSuperCutWebCoordsAtY(Name, CutIndex, Y, NumberWebs, WebIsCut, WebLeft, WebRight)
    End Function
    ''' <summary>
    ''' Unlike GetSuperCutStressPoint this takes a WebIndex and returns no Location value.
    ''' </summary>
    Private Function GetSuperCutWebStressPoint(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Note As String) As Integer Implements cBASConcBox.GetSuperCutWebStressPoint
        Return ObjInner.GetSuperCutWebStressPoint(Name, CutIndex, WebIndex, PointIndex, X, Y, MatProp, Note)
    End Function
    ''' <summary>
    ''' WebIndex and Item are both forwarded unchecked; the result arrives in Value.
    ''' </summary>
    Private Function GetSuperCutWebValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal WebIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox.GetSuperCutWebValues
        Return ObjInner.GetSuperCutWebValues(Name, CutIndex, WebIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Girder-indexed counterpart of wBASConcBox: most members take a GirderIndex right after CutIndex,
''' and none of them is version-gated.
''' </summary>
Friend Class wBASConcBox2
    Inherits cWrapper(Of cBASConcBox2)
    Implements cBASConcBox2
    ''' <summary>
    ''' The point count comes back through CountPoint for the given cut and girder.
    ''' </summary>
    Private Function CountSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcBox2.CountSuperCutStressPointGirder
        Return ObjInner.CountSuperCutStressPointGirder(Name, CutIndex, GirderIndex, CountPoint)
    End Function
    ''' <summary>
    ''' GirderIndex and Item are forwarded together; the resulting name is delivered through sname.
    ''' </summary>
    Private Function GetSuperCutGirderNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef sname As String) As Integer Implements cBASConcBox2.GetSuperCutGirderNames
        Return ObjInner.GetSuperCutGirderNames(Name, CutIndex, GirderIndex, Item, sname)
    End Function
    ''' <summary>
    ''' Same arguments and order as wBASConcBox.GetSuperCutGirderRebarLong, including the ByRef
    ''' arrays the inner object may replace.
    ''' </summary>
    Private Function GetSuperCutGirderRebarLong(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarLong
        Return ObjInner.GetSuperCutGirderRebarLong(Name, CutIndex, GirderIndex, mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars)
    End Function
    Private Function GetSuperCutGirderRebarLong_1(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarLong_1
        Return ObjInner.GetSuperCutGirderRebarLong_1(Name, CutIndex, GirderIndex, Mat, RebarCount, RebarX, RebarY, DType, RebarSize, NumberBars, AreaFactor)
    End Function
    ''' <summary>
    ''' As in wBASConcBox, DistBefore and DistAfter are inputs and only mat and RebarTransv come
    ''' back.
    ''' </summary>
    Private Function GetSuperCutGirderRebarTransv(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DistBefore As Double, ByVal DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarTransv
        Return ObjInner.GetSuperCutGirderRebarTransv(Name, CutIndex, GirderIndex, DistBefore, DistAfter, mat, RebarTransv)
    End Function
    ''' <summary>
    ''' Takes both GirderIndex and TendonIndex, unlike the cut-wide tendon query in wBASConcBox.
    ''' </summary>
    Private Function GetSuperCutGirderTendonNames(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcBox2.GetSuperCutGirderTendonNames
        Return ObjInner.GetSuperCutGirderTendonNames(Name, CutIndex, GirderIndex, TendonIndex, BridgeTendon, TendonObj)
    End Function
    ''' <summary>
    ''' Same indices as GetSuperCutGirderTendonNames plus an Item, with the value returned through
    ''' Value.
    ''' </summary>
    Private Function GetSuperCutGirderTendonValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal TendonIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderTendonValues
        Return ObjInner.GetSuperCutGirderTendonValues(Name, CutIndex, GirderIndex, TendonIndex, Item, Value)
    End Function
    Private Function GetSuperCutGirderValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderValues
        Return ObjInner.GetSuperCutGirderValues(Name, CutIndex, GirderIndex, Item, Value)
    End Function
    ''' <summary>
    ''' Takes no GirderIndex; its argument list matches wBASConcBox.GetSuperCutSectionValues.
    ''' </summary>
    Private Function GetSuperCutSectionValues(ByVal Name As String, ByVal CutIndex As Integer, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBASConcBox2.GetSuperCutSectionValues
        Return ObjInner.GetSuperCutSectionValues(Name, CutIndex, Item, Value)
    End Function
    ''' <summary>
    ''' PointIndex is read within the given girder; x, y, MatProp, Location and Note are outputs.
    ''' </summary>
    Private Function GetSuperCutStressPointGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcBox2.GetSuperCutStressPointGirder
        Return ObjInner.GetSuperCutStressPointGirder(Name, CutIndex, GirderIndex, PointIndex, x, y, MatProp, Location, Note)
    End Function
    ''' <summary>
    ''' Takes no GirderIndex, so its arguments match wBASConcBox.GetSuperCutWebCoordsAtY.
    ''' </summary>
    Private Function GetSuperCutWebCoordsAtY(ByVal Name As String, ByVal CutIndex As Integer, ByVal y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer Implements cBASConcBox2.GetSuperCutWebCoordsAtY
        Return ObjInner.GetSuperCutWebCoordsAtY(Name, CutIndex, y, NumberWebs, WebIsCut, WebLeft, WebRight)
    End Function
    ''' <summary>
    ''' DirectionFlag is forwarded as given; the spacing comes back through RebarSpacing.
    ''' </summary>
    Private Function GetSuperCutGirderRebarTransvSpac(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer Implements cBASConcBox2.GetSuperCutGirderRebarTransvSpac
        Return ObjInner.GetSuperCutGirderRebarTransvSpac(Name, CutIndex, GirderIndex, DirectionFlag, RebarSpacing)
    End Function
    ''' <summary>
    ''' Passes the inner object and version to cWrapper unchanged.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
''' <summary>
''' Wraps the results interface and also exposes a matching wBASConcBox2 through its BASConcBox2
''' property.
''' </summary>
Friend Class wBASConcBox2Result
    Inherits cWrapper(Of cBASConcBox2Result)
    Implements cBASConcBox2Result
    ''' <summary>
    ''' Cache for the wrapper built on the first read of BASConcBox2; it stays Nothing until then
    ''' and is not cleared anywhere in this class.
    ''' </summary>
    Private m_BASConcBox2 As wBASConcBox2
    Private ReadOnly Property BASConcBox2() As cBASConcBox2 Implements cBASConcBox2Result.BASConcBox2
        Get
            ' Only the first read builds the wrapper, so later reads return the same wBASConcBox2
            ' instance instead of creating a new one each time.
            If m_BASConcBox2 Is Nothing Then
                ' The inner object is obtained through SafeProp with a lambda reading BASConcBox2
                ' from a cBASConcBox2Result, and the version handed over is OAPIVersionNumberGUI,
                ' not a value held by this class.
                m_BASConcBox2 = New wBASConcBox2(SafeProp(Function(t As cBASConcBox2Result) t.BASConcBox2), OAPIVersionNumberGUI)
            End If
            Return m_BASConcBox2
        End Get
    End Property
    ''' <summary>
    ''' The six Result flags and ResponseType are forwarded as inputs; NumberResults, LoadCase,
    ''' StepType, StepNum and the six force and moment arrays all come back from one inner call.
    ''' </summary>
    Private Function BridgeSuperCutForcesGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal ResultF1 As Boolean, ByVal ResultF2 As Boolean, ByVal ResultF3 As Boolean, ByVal ResultM1 As Boolean, ByVal ResultM2 As Boolean, ByVal ResultM3 As Boolean, ByVal ResponseType As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef F1() As Double, ByRef F2() As Double, ByRef F3() As Double, ByRef M1() As Double, ByRef M2() As Double, ByRef M3() As Double) As Integer Implements cBASConcBox2Result.BridgeSuperCutForcesGirder
        Return ObjInner.BridgeSuperCutForcesGirder(Name, CutIndex, GirderIndex, ResultF1, ResultF2, ResultF3, ResultM1, ResultM2, ResultM3, ResponseType, NumberResults, LoadCase, StepType, StepNum, F1, F2, F3, M1, M2, M3)
    End Function
    ''' <summary>
    ''' StressAveraging is a Double input and PointIndex is forwarded unchecked; results return as
    ''' NumberResults and four arrays.
    ''' </summary>
    Private Function BridgeSuperCutLongitStressGirder(ByVal Name As String, ByVal CutIndex As Integer, ByVal GirderIndex As Integer, ByVal StressAveraging As Double, ByVal PointIndex As Integer, ByRef NumberResults As Integer, ByRef LoadCase() As String, ByRef StepType() As String, ByRef StepNum() As Double, ByRef Stress() As Double) As Integer Implements cBASConcBox2Result.BridgeSuperCutLongitStressGirder
        Return ObjInner.BridgeSuperCutLongitStressGirder(Name, CutIndex, GirderIndex, StressAveraging, PointIndex, NumberResults, LoadCase, StepType, StepNum, Stress)
    End Function
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
