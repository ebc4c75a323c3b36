''' <summary>
''' Implements cCaseModalHistoryNonlinear by forwarding each member to the same-named member of
''' ObjInner held by the cWrapper base, keeping argument order and returning the Integer result
''' without interpretation. It shares the damping, modal case, loads and time step members of the
''' linear modal history wrapper, and adds initial case and solution-control members. No local state
''' is kept and no call order is required. Every Get reads from ObjInner and every Set writes
''' straight to it.
''' </summary>
Friend Class wCaseModalHistoryNonlinear
    Inherits cWrapper(Of cCaseModalHistoryNonlinear)
    Implements cCaseModalHistoryNonlinear
''' <summary>
''' All eight arrays are ByRef, so the caller receives whatever arrays the inner call produces. That
''' can include arrays whose length differs from NumberLoads, since nothing here compares them.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
Private Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampConstant
    Return Me.ObjInner.GetDampConstant(Name, Damp)
End Function
''' <summary>
''' DampType, NumberItems, Time and Damp are all ByRef outputs filled in one call. The arrays are
''' not checked against NumberItems.
''' </summary>
Private Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampInterpolated
    Return Me.ObjInner.GetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
End Function
Private Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampOverrides
    Return Me.ObjInner.GetDampOverrides(Name, NumberItems, Mode, Damp)
End Function
Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampProportional
    Return Me.ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
Private Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCaseModalHistoryNonlinear.GetDampType
    Return Me.ObjInner.GetDampType(Name, DampType)
End Function
''' <summary>
''' InitialCase is a ByRef String that the inner call fills. The same value can be passed to
''' SetInitialCase to restore it.
''' </summary>
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalHistoryNonlinear.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
Private Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseModalHistoryNonlinear.GetModalCase
    Return Me.ObjInner.GetModalCase(Name, ModalCase)
End Function
''' <summary>
''' This GetSolControlParameters has a different parameter list from the one on the direct-history
''' nonlinear interface: TStat, FTol, ETol, ITMax, ITMin and Cf. Code moved between the two wrappers
''' cannot reuse the same call, and the five Double outputs here would compile even if reordered.
''' </summary>
Private Function GetSolControlParameters(ByVal Name As String, ByRef TStat As Double, ByRef DTMax As Double, ByRef DTMin As Double, ByRef FTol As Double, ByRef ETol As Double, ByRef ITMax As Integer, ByRef ITMin As Integer, ByRef Cf As Double) As Integer Implements cCaseModalHistoryNonlinear.GetSolControlParameters
    Return Me.ObjInner.GetSolControlParameters(Name, TStat, DTMax, DTMin, FTol, ETol, ITMax, ITMin, Cf)
End Function
Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseModalHistoryNonlinear.GetTimeStep
    Return Me.ObjInner.GetTimeStep(Name, NStep, Dt)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalHistoryNonlinear.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
''' <summary>
''' Damp is forwarded ByVal as a single Double, unchecked for sign or range.
''' </summary>
Private Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampConstant
    Return Me.ObjInner.SetDampConstant(Name, Damp)
End Function
Private Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampInterpolated
    Return Me.ObjInner.SetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
End Function
''' <summary>
''' Mode and Damp remain ByRef on this setter, so a reassignment by the inner call reaches the
''' caller.
''' </summary>
Private Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampOverrides
    Return Me.ObjInner.SetDampOverrides(Name, NumberItems, Mode, Damp)
End Function
Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampProportional
    Return Me.ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalHistoryNonlinear.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' The Set variant forwards all ten arguments positionally. Any array the inner call replaces is
''' visible to the caller afterwards.
''' </summary>
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
Private Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseModalHistoryNonlinear.SetModalCase
    Return Me.ObjInner.SetModalCase(Name, ModalCase)
End Function
''' <summary>
''' The arguments are ByVal, so the caller's values never change. ITMax and ITMin are forwarded
''' without checking that ITMin &lt;= ITMax.
''' </summary>
Private Function SetSolControlParameters(ByVal Name As String, ByVal TStat As Double, ByVal DTMax As Double, ByVal DTMin As Double, ByVal FTol As Double, ByVal ETol As Double, ByVal ITMax As Integer, ByVal ITMin As Integer, ByVal Cf As Double) As Integer Implements cCaseModalHistoryNonlinear.SetSolControlParameters
    Return Me.ObjInner.SetSolControlParameters(Name, TStat, DTMax, DTMin, FTol, ETol, ITMax, ITMin, Cf)
End Function
Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseModalHistoryNonlinear.SetTimeStep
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
