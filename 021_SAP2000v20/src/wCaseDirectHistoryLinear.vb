''' <summary>
''' Implements cCaseDirectHistoryLinear as a pure pass-through. Each member calls the same-named
''' member of ObjInner from the cWrapper base with identical arguments in identical order, and
''' returns its Integer status without inspecting it. No value is cached, so a Get always reflects
''' whatever ObjInner currently holds. A Set followed by a Get travels through this class twice
''' without any local copy in between.
''' </summary>
Friend Class wCaseDirectHistoryLinear
    Inherits cWrapper(Of cCaseDirectHistoryLinear)
    Implements cCaseDirectHistoryLinear
''' <summary>
''' Ten arguments are passed by position. A swap of two same-typed arrays, such as SF and Tf, or
''' LoadType and CSys, would compile and go unnoticed, so the order here must match the inner member
''' exactly.
''' </summary>
Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryLinear.GetLoads
    Return Me.ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseDirectHistoryLinear.GetDampProportional
    Return Me.ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseDirectHistoryLinear.GetInitialCase
    Return Me.ObjInner.GetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' All six outputs are ByRef, including M, so the caller gets M back even though SetTimeIntegration
''' lets callers omit it.
''' </summary>
Private Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer Implements cCaseDirectHistoryLinear.GetTimeIntegration
    Return Me.ObjInner.GetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
End Function
Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseDirectHistoryLinear.GetTimeStep
    Return Me.ObjInner.GetTimeStep(Name, NStep, Dt)
End Function
Private Function SetCase(ByVal Name As String) As Integer Implements cCaseDirectHistoryLinear.SetCase
    Return Me.ObjInner.SetCase(Name)
End Function
Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseDirectHistoryLinear.SetDampProportional
    Return Me.ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
End Function
Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseDirectHistoryLinear.SetInitialCase
    Return Me.ObjInner.SetInitialCase(Name, InitialCase)
End Function
''' <summary>
''' Although this is a setter, all eight arrays are ByRef. Any array the inner call reassigns
''' replaces the caller's variable.
''' </summary>
Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryLinear.SetLoads
    Return Me.ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
End Function
''' <summary>
''' M is Optional with a default of 0.0R. A caller that writes SetTimeIntegration(Name, t, a, b, g,
''' th) still results in ObjInner receiving M = 0.0, because the wrapper always passes M on
''' explicitly.
''' </summary>
Private Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0.0R) As Integer Implements cCaseDirectHistoryLinear.SetTimeIntegration
    Return Me.ObjInner.SetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
End Function
Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseDirectHistoryLinear.SetTimeStep
    Return Me.ObjInner.SetTimeStep(Name, NStep, Dt)
End Function
    ''' <summary>
    ''' Both constructors do nothing but pass their single argument to the matching cWrapper
    ''' constructor: one takes an existing object, the other a channel name.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
