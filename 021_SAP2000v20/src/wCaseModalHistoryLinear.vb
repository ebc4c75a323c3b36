''' <summary>
''' Implements cCaseModalHistoryLinear by forwarding each member, with identical arguments, to the
''' same-named member of ObjInner from the cWrapper base and returning its Integer result unchanged.
''' The interface has several damping members: constant, interpolated, overrides and proportional,
''' plus GetDampType. This class keeps no record of which form was last set, so GetDampType reports
''' only what ObjInner says. Modal case, motion type, time step and loads members follow the same
''' pattern. Nothing is validated or reordered here.
''' </summary>
Friend Class wCaseModalHistoryLinear
    Inherits cWrapper(Of cCaseModalHistoryLinear)
    Implements cCaseModalHistoryLinear
''' <summary>
''' The ten loads arguments are passed by position. LoadType, LoadName, Func and CSys are all String
''' arrays, so a swap among them would compile, and the order must match the inner member exactly.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryLinear.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalHistoryLinear.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryLinear.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
''' <summary>
''' Damp is a single ByRef Double here, while the interpolated and override members use Damp arrays,
''' so the same name carries different types across these members.
''' </summary>
Private Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer Implements cCaseModalHistoryLinear.GetDampConstant
    Return Me.ObjInner.GetDampConstant(Name, Damp)
End Function
''' <summary>
''' Time and Damp are ByRef arrays paired with NumberItems. The inner call may resize or replace
''' them, and the count is not compared with their lengths here.
''' </summary>
Private Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.GetDampInterpolated
    Return Me.ObjInner.GetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
End Function
''' <summary>
''' Mode is an Integer array and Damp a Double array, both ByRef. Whatever the inner call leaves in
''' them reaches the caller.
''' </summary>
Private Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.GetDampOverrides
    Return Me.ObjInner.GetDampOverrides(Name, NumberItems, Mode, Damp)
End Function
Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseModalHistoryLinear.GetDampProportional
    Return Me.ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
''' <summary>
''' DampType is returned as a raw Integer, with no mapping to the Get and Set damping members of
''' this class.
''' </summary>
Private Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCaseModalHistoryLinear.GetDampType
    Return Me.ObjInner.GetDampType(Name, DampType)
End Function
Private Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseModalHistoryLinear.GetModalCase
    Return Me.ObjInner.GetModalCase(Name, ModalCase)
End Function
''' <summary>
''' MotionType is passed back as the raw Integer code the inner call writes.
''' </summary>
Private Function GetMotionType(ByVal Name As String, ByRef MotionType As Integer) As Integer Implements cCaseModalHistoryLinear.GetMotionType
    Return Me.ObjInner.GetMotionType(Name, MotionType)
End Function
Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseModalHistoryLinear.GetTimeStep
    Return Me.ObjInner.GetTimeStep(Name, NStep, Dt)
End Function
Private Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer Implements cCaseModalHistoryLinear.SetDampConstant
    Return Me.ObjInner.SetDampConstant(Name, Damp)
End Function
''' <summary>
''' Time and Damp stay ByRef on this setter, so an array reassigned by the inner call replaces the
''' caller's variable.
''' </summary>
Private Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.SetDampInterpolated
    Return Me.ObjInner.SetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
End Function
Private Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.SetDampOverrides
    Return Me.ObjInner.SetDampOverrides(Name, NumberItems, Mode, Damp)
End Function
''' <summary>
''' The six Double values are forwarded in declaration order. Swapping DampF1 with DampD1 at a call
''' site would still compile.
''' </summary>
Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseModalHistoryLinear.SetDampProportional
    Return Me.ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
Private Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseModalHistoryLinear.SetModalCase
    Return Me.ObjInner.SetModalCase(Name, ModalCase)
End Function
Private Function SetMotionType(ByVal Name As String, ByVal MotionType As Integer) As Integer Implements cCaseModalHistoryLinear.SetMotionType
    Return Me.ObjInner.SetMotionType(Name, MotionType)
End Function
''' <summary>
''' NStep and Dt are forwarded unchecked; a zero or negative value is left for ObjInner to accept or
''' reject through its return code.
''' </summary>
Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseModalHistoryLinear.SetTimeStep
    Return Me.ObjInner.SetTimeStep(Name, NStep, Dt)
End Function
    ''' <summary>
    ''' Both constructors only pass their argument to the matching cWrapper constructor.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
