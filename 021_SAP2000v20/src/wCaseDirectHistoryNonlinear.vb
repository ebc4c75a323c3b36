''' <summary>
''' Implements cCaseDirectHistoryNonlinear by forwarding each member, argument for argument, to the
''' same-named member of ObjInner held by the cWrapper base, and returning its Integer result
''' untouched. Compared with the linear direct-history wrapper, this interface adds geometric
''' nonlinearity, mass source and solution-control members, and all of them follow the same
''' forwarding pattern. The class keeps no state, so consecutive Get and Set calls act only on
''' ObjInner. It enforces no call order, and it does no validation or unit handling.
''' </summary>
Friend Class wCaseDirectHistoryNonlinear
    Inherits cWrapper(Of cCaseDirectHistoryNonlinear)
    Implements cCaseDirectHistoryNonlinear
''' <summary>
''' The arrays are ByRef, so the caller sees exactly what the inner call leaves in them. That
''' includes arrays replaced with a different length. NumberLoads is returned separately and is not
''' reconciled with those lengths here.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetDampProportional
    Return Me.ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
''' <summary>
''' NLGeomType comes back as a raw Integer code; this class does not translate it to or from any
''' enumeration.
''' </summary>
Private Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer Implements cCaseDirectHistoryNonlinear.GetGeometricNonlinearity
    Return Me.ObjInner.GetGeometricNonlinearity(Name, NLGeomType)
End Function
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseDirectHistoryNonlinear.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' Ten ByRef outputs of mixed types come back in a single call. Because they are passed
''' positionally, the several Double tolerances (TolConvD, TolEventD, TolLineSearch) would still
''' compile if two of them were reordered, so their order must track the interface declaration.
''' </summary>
Private Function GetSolControlParameters(ByVal Name As String, ByRef DTMax As Double, ByRef DTMin As Double, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetSolControlParameters
    Return Me.ObjInner.GetSolControlParameters(Name, DTMax, DTMin, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
End Function
Private Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetTimeIntegration
    Return Me.ObjInner.GetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
End Function
Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetTimeStep
    Return Me.ObjInner.GetTimeStep(Name, NStep, Dt)
End Function
''' <summary>
''' mSource is a ByRef String that the inner call fills. SetMassSource takes the same value ByVal,
''' so the name read here can be written back unchanged.
''' </summary>
Private Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer Implements cCaseDirectHistoryNonlinear.GetMassSource
    Return Me.ObjInner.GetMassSource(Name, mSource)
End Function
Private Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer Implements cCaseDirectHistoryNonlinear.SetMassSource
    Return Me.ObjInner.SetMassSource(Name, mSource)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseDirectHistoryNonlinear.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetDampProportional
    Return Me.ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
''' <summary>
''' The Integer code is forwarded as given, with no check that it is one the inner object accepts;
''' the returned status is the only indication of rejection.
''' </summary>
Private Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer Implements cCaseDirectHistoryNonlinear.SetGeometricNonlinearity
    Return Me.ObjInner.SetGeometricNonlinearity(Name, NLGeomType)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseDirectHistoryNonlinear.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' The Set variant keeps ByRef on every array, so a reassignment by the inner call is visible to
''' the caller after the call returns.
''' </summary>
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
''' <summary>
''' Arguments are ByVal here but ByRef in the Get counterpart, so the caller's copies never change.
''' UseEventStepping is passed on as a Boolean without conversion.
''' </summary>
Private Function SetSolControlParameters(ByVal Name As String, ByVal DTMax As Double, ByVal DTMin As Double, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetSolControlParameters
    Return Me.ObjInner.SetSolControlParameters(Name, DTMax, DTMin, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
End Function
''' <summary>
''' M defaults to 0.0R. When it is omitted, the wrapper still forwards 0.0 explicitly, so whatever
''' default ObjInner may declare is never used through this path.
''' </summary>
Private Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0.0R) As Integer Implements cCaseDirectHistoryNonlinear.SetTimeIntegration
    Return Me.ObjInner.SetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
End Function
''' <summary>
''' NStep and Dt are forwarded without any check that either is positive.
''' </summary>
Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetTimeStep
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
