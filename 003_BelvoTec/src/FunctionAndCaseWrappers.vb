' Wraps an inner object behind ten interfaces, one wrapper class per interface, and forwards every
' call to ObjInner unchanged. The interfaces cover a time-history function and a range of analysis
' cases. Each constructor takes the inner object untyped, together with a Double, and hands both
' to cWrapper. Values flow in through ByVal arguments and flow back through ByRef arguments and
' the Integer result; the wrappers never alter any of them. Only wCaseModalEigen and
' wCaseModalRitz add logic. Every method in those two classes except SetCase first calls
' CheckVersionMethod and returns -99 without touching the inner object when that call is True.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices


#Region "Function Wrappers"

'''<summary>
'''CFunctionTH Wrapper
'''</summary>
Friend Class wFunctionTH
    Inherits cWrapper(Of cFunctionTH)
    Implements cFunctionTH

    ''' <summary>
    ''' Passes objInner, typed As Object here, and version straight to cWrapper(Of cFunctionTH). No
    ''' field is declared in this class, so ObjInner, which every method below uses, comes from the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' The method is Private yet still serves as the cFunctionTH member because of Implements. Code
    ''' holding a wFunctionTH variable cannot call it directly; it must go through the interface.
    ''' The four ByRef values are relayed, so whatever the inner call writes into them lands in the
    ''' caller's variables.
    ''' </summary>
    Private Function GetCosine(ByVal Name As String, ByRef CosineP As Double, ByRef CosineSteps As Integer, ByRef CosineCycles As Integer, ByRef CosineAmp As Double) As Integer Implements cFunctionTH.GetCosine
        ' Option Strict On forbids late binding, so this call is bound at compile time against the
        ' declared type of ObjInner. A signature change on that type breaks the build here rather
        ' than failing at run time.
        Return ObjInner.GetCosine(Name, CosineP, CosineSteps, CosineCycles, CosineAmp)
    End Function

    ''' <summary>
    ''' Seven of the eight parameters are ByRef, including the FreeFormat Boolean. The wrapper opens
    ''' no file and checks no value; it only relays the arguments in the order the interface
    ''' declares them.
    ''' </summary>
    Private Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer) As Integer Implements cFunctionTH.GetFromFile
        Return ObjInner.GetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed)
    End Function

    Private Function GetFromFile_1(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef Dt As Double) As Integer Implements cFunctionTH.GetFromFile_1
        ' Arguments are forwarded by position. HeadLines, PreChars, PointsPerLine, ValueType and
        ' NumberFixed are all Integer, so reordering them in this call would still compile but
        ' would silently swap values. Dt is appended as a ninth, ByRef Double.
        Return ObjInner.GetFromFile_1(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, Dt)
    End Function

    ''' <summary>
    ''' Three ByRef Doubles come back from the inner call in the order RampTime, RampAmp,
    ''' RampMaxTime.
    ''' </summary>
    Private Function GetRamp(ByVal Name As String, ByRef RampTime As Double, ByRef RampAmp As Double, ByRef RampMaxTime As Double) As Integer Implements cFunctionTH.GetRamp
        Return ObjInner.GetRamp(Name, RampTime, RampAmp, RampMaxTime)
    End Function

    ''' <summary>
    ''' SawP, SawTime and SawAmp are Doubles and only SawCycles is Integer. Swapping SawP and
    ''' SawTime in the forward would go unnoticed by the compiler.
    ''' </summary>
    Private Function GetSawtooth(ByVal Name As String, ByRef SawP As Double, ByRef SawTime As Double, ByRef SawCycles As Integer, ByRef SawAmp As Double) As Integer Implements cFunctionTH.GetSawtooth
        Return ObjInner.GetSawtooth(Name, SawP, SawTime, SawCycles, SawAmp)
    End Function

    Private Function GetSine(ByVal Name As String, ByRef SineP As Double, ByRef SineSteps As Integer, ByRef SineCycles As Integer, ByRef SineAmp As Double) As Integer Implements cFunctionTH.GetSine
        Return ObjInner.GetSine(Name, SineP, SineSteps, SineCycles, SineAmp)
    End Function

    ''' <summary>
    ''' The triangular form has no step-count argument, unlike GetSine and GetCosine, so it forwards
    ''' only three ByRef values.
    ''' </summary>
    Private Function GetTriangular(ByVal Name As String, ByRef TriP As Double, ByRef TriCycles As Integer, ByRef TriAmp As Double) As Integer Implements cFunctionTH.GetTriangular
        Return ObjInner.GetTriangular(Name, TriP, TriCycles, TriAmp)
    End Function

    ''' <summary>
    ''' MyTime and Value are ByRef arrays, so the inner call may replace either array object and the
    ''' caller's variable then refers to the new one. NumberItems is ByRef too and comes back
    ''' alongside them; nothing here compares it with the array lengths.
    ''' </summary>
    Private Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.GetUser
        Return ObjInner.GetUser(Name, NumberItems, MyTime, Value)
    End Function

    ''' <summary>
    ''' Adds UPCycles ahead of NumberItems. Both are ByRef Integers, so their order in the forward
    ''' must match the interface exactly.
    ''' </summary>
    Private Function GetUserPeriodic(ByVal Name As String, ByRef UPCycles As Integer, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.GetUserPeriodic
        Return ObjInner.GetUserPeriodic(Name, UPCycles, NumberItems, MyTime, Value)
    End Function

    ''' <summary>
    ''' The setters take scalars ByVal, so nothing the inner object does to them flows back to the
    ''' caller. Only the Integer result reports the outcome.
    ''' </summary>
    Private Function SetCosine(ByVal Name As String, ByVal CosineP As Double, ByVal CosineSteps As Integer, ByVal CosineCycles As Integer, ByVal CosineAmp As Double) As Integer Implements cFunctionTH.SetCosine
        Return ObjInner.SetCosine(Name, CosineP, CosineSteps, CosineCycles, CosineAmp)
    End Function

    ''' <summary>
    ''' NumberFixed is Optional with default 10. Because this method is Private and reached only
    ''' through cFunctionTH, a caller who omits the argument gets the default declared on the
    ''' interface. Visual Basic fills omitted optional arguments at the call site from the member
    ''' actually being called.
    ''' </summary>
    Private Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10) As Integer Implements cFunctionTH.SetFromFile
        Return ObjInner.SetFromFile(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed)
    End Function

    ''' <summary>
    ''' Both trailing parameters are Optional: NumberFixed defaults to 10 and Dt to 0.02. To supply
    ''' Dt while omitting NumberFixed, a caller must use a named argument, because positional
    ''' passing would put the value into NumberFixed first.
    ''' </summary>
    Private Function SetFromFile_1(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal Dt As Double = 0.02) As Integer Implements cFunctionTH.SetFromFile_1
        Return ObjInner.SetFromFile_1(Name, FileName, HeadLines, PreChars, PointsPerLine, ValueType, FreeFormat, NumberFixed, Dt)
    End Function

    Private Function SetRamp(ByVal Name As String, ByVal RampTime As Double, ByVal RampAmp As Double, ByVal RampMaxTime As Double) As Integer Implements cFunctionTH.SetRamp
        Return ObjInner.SetRamp(Name, RampTime, RampAmp, RampMaxTime)
    End Function

    Private Function SetSawtooth(ByVal Name As String, ByVal SawP As Double, ByVal SawTime As Double, ByVal SawCycles As Integer, ByVal SawAmp As Double) As Integer Implements cFunctionTH.SetSawtooth
        Return ObjInner.SetSawtooth(Name, SawP, SawTime, SawCycles, SawAmp)
    End Function

    Private Function SetSine(ByVal Name As String, ByVal SineP As Double, ByVal SineSteps As Integer, ByVal SineCycles As Integer, ByVal SineAmp As Double) As Integer Implements cFunctionTH.SetSine
        Return ObjInner.SetSine(Name, SineP, SineSteps, SineCycles, SineAmp)
    End Function

    Private Function SetTriangular(ByVal Name As String, ByVal TriP As Double, ByVal TriCycles As Integer, ByVal TriAmp As Double) As Integer Implements cFunctionTH.SetTriangular
        Return ObjInner.SetTriangular(Name, TriP, TriCycles, TriAmp)
    End Function

    ''' <summary>
    ''' In this setter the count is ByVal but the two arrays stay ByRef. The inner call could
    ''' therefore reassign MyTime or Value and the caller's variables would follow. Nothing checks
    ''' NumberItems against the array lengths, whether it is zero, larger or smaller.
    ''' </summary>
    Private Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.SetUser
        Return ObjInner.SetUser(Name, NumberItems, MyTime, Value)
    End Function

    ''' <summary>
    ''' UPCycles precedes NumberItems, and both are ByVal Integers. Swapping them compiles without
    ''' complaint, so the forward must keep this order.
    ''' </summary>
    Private Function SetUserPeriodic(ByVal Name As String, ByVal UPCycles As Integer, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer Implements cFunctionTH.SetUserPeriodic
        Return ObjInner.SetUserPeriodic(Name, UPCycles, NumberItems, MyTime, Value)
    End Function

End Class
#End Region
#Region "History Output Analysis Case Wrappers"
'''<summary>
'''CCaseDirectHistoryLinear Wrapper
'''</summary>
Friend Class wCaseDirectHistoryLinear
    Inherits cWrapper(Of cCaseDirectHistoryLinear)
    Implements cCaseDirectHistoryLinear

    ''' <summary>
    ''' Hands the untyped objInner and version to cWrapper(Of cCaseDirectHistoryLinear). ObjInner,
    ''' which every method below forwards to, comes from there.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Returns NumberLoads plus eight ByRef arrays: four of String (LoadType, LoadName, Func, CSys)
    ''' and four of Double (SF, Tf, At, Ang). The wrapper neither sizes nor checks them, so any link
    ''' between NumberLoads and the array lengths is left to the inner implementation.
    ''' </summary>
    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryLinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    ''' <summary>
    ''' DampType is an Integer code interpreted only by the inner object. The six Doubles come back
    ''' in the order DampA, DampB, DampF1, DampF2, DampD1, DampD2, with pairs of like type next to
    ''' each other.
    ''' </summary>
    Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseDirectHistoryLinear.GetDampProportional
        Return ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    ''' <summary>
    ''' InitialCase is a String passed ByRef, so the inner call can replace the caller's string
    ''' reference.
    ''' </summary>
    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseDirectHistoryLinear.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' Returns the IntegrationType code and five Doubles. M is ByRef here, while SetTimeIntegration
    ''' declares it Optional.
    ''' </summary>
    Private Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer Implements cCaseDirectHistoryLinear.GetTimeIntegration
        Return ObjInner.GetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
    End Function

    ''' <summary>
    ''' NStep and Dt are both relayed ByRef. The total duration, if a caller needs it, is not
    ''' computed here.
    ''' </summary>
    Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseDirectHistoryLinear.GetTimeStep
        Return ObjInner.GetTimeStep(Name, NStep, Dt)
    End Function

    ''' <summary>
    ''' Takes only the case name. It is the one member of this class without a Get counterpart.
    ''' </summary>
    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseDirectHistoryLinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    ''' <summary>
    ''' Mirrors GetDampProportional argument for argument. The only difference is that every value
    ''' goes ByVal, so none comes back.
    ''' </summary>
    Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseDirectHistoryLinear.SetDampProportional
        Return ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseDirectHistoryLinear.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' NumberLoads goes ByVal while the eight arrays stay ByRef. The slots match GetLoads exactly,
    ''' except that the callee cannot change the count.
    ''' </summary>
    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryLinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    ''' <summary>
    ''' M is Optional with 0.0 written here. Callers arrive through the interface, so the default
    ''' they actually get is the one on the interface declaration.
    ''' </summary>
    Private Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0.0) As Integer Implements cCaseDirectHistoryLinear.SetTimeIntegration
        Return ObjInner.SetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
    End Function

    ''' <summary>
    ''' NStep and Dt reach the inner object as given, including zero or negative values. Any refusal
    ''' shows only in the returned Integer.
    ''' </summary>
    Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseDirectHistoryLinear.SetTimeStep
        Return ObjInner.SetTimeStep(Name, NStep, Dt)
    End Function

End Class

'''<summary>
'''CCaseDirectHistoryNonlinear Wrapper
'''</summary>
Friend Class wCaseDirectHistoryNonlinear
    Inherits cWrapper(Of cCaseDirectHistoryNonlinear)
    Implements cCaseDirectHistoryNonlinear

    ''' <summary>
    ''' Same construction as the linear direct-history wrapper, with cCaseDirectHistoryNonlinear as
    ''' the type argument for cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetDampProportional
        Return ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    ''' <summary>
    ''' A single Integer code, NLGeomType, is read back. Its meaning lies entirely with the inner
    ''' object.
    ''' </summary>
    Private Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer Implements cCaseDirectHistoryNonlinear.GetGeometricNonlinearity
        Return ObjInner.GetGeometricNonlinearity(Name, NLGeomType)
    End Function

    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseDirectHistoryNonlinear.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' Ten outputs of mixed type in a fixed order. MaxIterCS and MaxIterNR are adjacent Integers,
    ''' and TolConvD, TolEventD and TolLineSearch are Doubles spread through the list. A swap among
    ''' like-typed values would still compile, so this forward must mirror the interface exactly.
    ''' </summary>
    Private Function GetSolControlParameters(ByVal Name As String, ByRef DTMax As Double, ByRef DTMin As Double, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetSolControlParameters
        Return ObjInner.GetSolControlParameters(Name, DTMax, DTMin, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function

    Private Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetTimeIntegration
        Return ObjInner.GetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
    End Function

    Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseDirectHistoryNonlinear.GetTimeStep
        Return ObjInner.GetTimeStep(Name, NStep, Dt)
    End Function

    ''' <summary>
    ''' The mass-source pair exists on this nonlinear direct-history wrapper but not on the linear
    ''' one above. The source is identified by a String name.
    ''' </summary>
    Private Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer Implements cCaseDirectHistoryNonlinear.GetMassSource
        Return ObjInner.GetMassSource(Name, mSource)
    End Function

    Private Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer Implements cCaseDirectHistoryNonlinear.SetMassSource
        Return ObjInner.SetMassSource(Name, mSource)
    End Function
    ''' <summary>
    ''' SetCase and the other setters here run independently of each other; no order between them is
    ''' enforced in this class.
    ''' </summary>
    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseDirectHistoryNonlinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetDampProportional
        Return ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    ''' <summary>
    ''' The Integer code is forwarded unchecked, so an out-of-range code is reported only through
    ''' the return value.
    ''' </summary>
    Private Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer Implements cCaseDirectHistoryNonlinear.SetGeometricNonlinearity
        Return ObjInner.SetGeometricNonlinearity(Name, NLGeomType)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseDirectHistoryNonlinear.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' Same ten-argument shape as the linear SetLoads, with the count ByVal and the arrays ByRef.
    ''' </summary>
    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    ''' <summary>
    ''' Takes the same ten values as GetSolControlParameters, ByVal and in the same order.
    ''' UseEventStepping is the only Boolean among them.
    ''' </summary>
    Private Function SetSolControlParameters(ByVal Name As String, ByVal DTMax As Double, ByVal DTMin As Double, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetSolControlParameters
        Return ObjInner.SetSolControlParameters(Name, DTMax, DTMin, MaxIterCS, MaxIterNR, TolConvD, UseEventStepping, TolEventD, MaxLineSearchPerIter, TolLineSearch, LineSearchStepFact)
    End Function

    ''' <summary>
    ''' As in the linear wrapper, M is Optional and defaults to 0.0 in this declaration.
    ''' </summary>
    Private Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0.0) As Integer Implements cCaseDirectHistoryNonlinear.SetTimeIntegration
        Return ObjInner.SetTimeIntegration(Name, IntegrationType, Alpha, Beta, Gamma, Theta, M)
    End Function

    Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseDirectHistoryNonlinear.SetTimeStep
        Return ObjInner.SetTimeStep(Name, NStep, Dt)
    End Function

End Class

'''<summary>
'''CCaseExternalResults Wrapper
'''</summary>
Friend Class wCaseExternalResults
    Inherits cWrapper(Of cCaseExternalResults)
    Implements cCaseExternalResults

    ''' <summary>
    ''' The smallest wrapper in this file: two setters, no getters and no guard.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseExternalResults.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    ''' <summary>
    ''' FirstStep and LastStep cross unchecked. A LastStep below FirstStep, or zero for either,
    ''' reaches the inner object as given, and any rejection appears only in the return code.
    ''' </summary>
    Private Function SetNumberSteps(ByVal Name As String, ByVal FirstStep As Integer, ByVal LastStep As Integer) As Integer Implements cCaseExternalResults.SetNumberSteps
        Return ObjInner.SetNumberSteps(Name, FirstStep, LastStep)
    End Function

End Class

'''<summary>
'''CCaseModalHistoryLinear Wrapper
'''</summary>
Friend Class wCaseModalHistoryLinear
    Inherits cWrapper(Of cCaseModalHistoryLinear)
    Implements cCaseModalHistoryLinear

    ''' <summary>
    ''' Wraps cCaseModalHistoryLinear. Unlike the direct-history wrappers, this one has no
    ''' initial-case or time-integration members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' Same ten-argument load list as the direct-history wrappers, relayed without change.
    ''' </summary>
    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryLinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalHistoryLinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryLinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    ''' <summary>
    ''' The simplest damping form: a single Double, Damp, relayed ByRef.
    ''' </summary>
    Private Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer Implements cCaseModalHistoryLinear.GetDampConstant
        Return ObjInner.GetDampConstant(Name, Damp)
    End Function

    ''' <summary>
    ''' Returns a DampType code, a count and two ByRef Double arrays, Time and Damp. Neither array
    ''' is resized or validated here, so NumberItems, returned with them, is the caller's guide to
    ''' their length.
    ''' </summary>
    Private Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.GetDampInterpolated
        Return ObjInner.GetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function

    ''' <summary>
    ''' Mode is an Integer array paired with the Double array Damp. The wrapper passes both ByRef
    ''' and does not check that they agree in length with NumberItems.
    ''' </summary>
    Private Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.GetDampOverrides
        Return ObjInner.GetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function

    Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseModalHistoryLinear.GetDampProportional
        Return ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    ''' <summary>
    ''' Reads one Integer code. The constant, interpolated, overrides and proportional forms each
    ''' have their own getter, and this wrapper does not choose among them.
    ''' </summary>
    Private Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCaseModalHistoryLinear.GetDampType
        Return ObjInner.GetDampType(Name, DampType)
    End Function

    ''' <summary>
    ''' ModalCase comes back as a String naming another case. The wrapper does not resolve or check
    ''' it.
    ''' </summary>
    Private Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseModalHistoryLinear.GetModalCase
        Return ObjInner.GetModalCase(Name, ModalCase)
    End Function

    ''' <summary>
    ''' MotionType is an Integer code relayed ByRef.
    ''' </summary>
    Private Function GetMotionType(ByVal Name As String, ByRef MotionType As Integer) As Integer Implements cCaseModalHistoryLinear.GetMotionType
        Return ObjInner.GetMotionType(Name, MotionType)
    End Function

    Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseModalHistoryLinear.GetTimeStep
        Return ObjInner.GetTimeStep(Name, NStep, Dt)
    End Function

    Private Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer Implements cCaseModalHistoryLinear.SetDampConstant
        Return ObjInner.SetDampConstant(Name, Damp)
    End Function

    ''' <summary>
    ''' DampType and NumberItems go ByVal while Time and Damp stay ByRef, the same split used by the
    ''' other array setters in this file.
    ''' </summary>
    Private Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.SetDampInterpolated
        Return ObjInner.SetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function

    ''' <summary>
    ''' Mode and Damp are passed ByRef, so the inner call may replace either array and the caller
    ''' sees the replacement.
    ''' </summary>
    Private Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryLinear.SetDampOverrides
        Return ObjInner.SetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function

    Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseModalHistoryLinear.SetDampProportional
        Return ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    ''' <summary>
    ''' The name given in ModalCase is forwarded as is, whether or not a case by that name exists.
    ''' </summary>
    Private Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseModalHistoryLinear.SetModalCase
        Return ObjInner.SetModalCase(Name, ModalCase)
    End Function

    Private Function SetMotionType(ByVal Name As String, ByVal MotionType As Integer) As Integer Implements cCaseModalHistoryLinear.SetMotionType
        Return ObjInner.SetMotionType(Name, MotionType)
    End Function

    Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseModalHistoryLinear.SetTimeStep
        Return ObjInner.SetTimeStep(Name, NStep, Dt)
    End Function

End Class

'''<summary>
'''CCaseModalHistoryNonlinear Wrapper
'''</summary>
Friend Class wCaseModalHistoryNonlinear
    Inherits cWrapper(Of cCaseModalHistoryNonlinear)
    Implements cCaseModalHistoryNonlinear

    ''' <summary>
    ''' Wraps cCaseModalHistoryNonlinear. It has the damping and modal-case members of the linear
    ''' modal wrapper, plus initial-case and solution-control members.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    Private Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampConstant
        Return ObjInner.GetDampConstant(Name, Damp)
    End Function

    Private Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampInterpolated
        Return ObjInner.GetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function

    Private Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampOverrides
        Return ObjInner.GetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function

    Private Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer Implements cCaseModalHistoryNonlinear.GetDampProportional
        Return ObjInner.GetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    Private Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer Implements cCaseModalHistoryNonlinear.GetDampType
        Return ObjInner.GetDampType(Name, DampType)
    End Function

    ''' <summary>
    ''' This modal wrapper has an initial case, which the linear modal-history wrapper above lacks.
    ''' </summary>
    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalHistoryNonlinear.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function

    Private Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer Implements cCaseModalHistoryNonlinear.GetModalCase
        Return ObjInner.GetModalCase(Name, ModalCase)
    End Function

    ''' <summary>
    ''' Shares its name with the direct nonlinear wrapper's method but takes a different list:
    ''' TStat, DTMax, DTMin, FTol, ETol, ITMax, ITMin, Cf. The two belong to separate interfaces, so
    ''' editing one leaves the other unaffected.
    ''' </summary>
    Private Function GetSolControlParameters(ByVal Name As String, ByRef TStat As Double, ByRef DTMax As Double, ByRef DTMin As Double, ByRef FTol As Double, ByRef ETol As Double, ByRef ITMax As Integer, ByRef ITMin As Integer, ByRef Cf As Double) As Integer Implements cCaseModalHistoryNonlinear.GetSolControlParameters
        Return ObjInner.GetSolControlParameters(Name, TStat, DTMax, DTMin, FTol, ETol, ITMax, ITMin, Cf)
    End Function

    Private Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer Implements cCaseModalHistoryNonlinear.GetTimeStep
        Return ObjInner.GetTimeStep(Name, NStep, Dt)
    End Function

    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalHistoryNonlinear.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampConstant
        Return ObjInner.SetDampConstant(Name, Damp)
    End Function

    Private Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampInterpolated
        Return ObjInner.SetDampInterpolated(Name, DampType, NumberItems, Time, Damp)
    End Function

    Private Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampOverrides
        Return ObjInner.SetDampOverrides(Name, NumberItems, Mode, Damp)
    End Function

    Private Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer Implements cCaseModalHistoryNonlinear.SetDampProportional
        Return ObjInner.SetDampProportional(Name, DampType, DampA, DampB, DampF1, DampF2, DampD1, DampD2)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalHistoryNonlinear.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function

    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer Implements cCaseModalHistoryNonlinear.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, Func, SF, Tf, At, CSys, Ang)
    End Function

    Private Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer Implements cCaseModalHistoryNonlinear.SetModalCase
        Return ObjInner.SetModalCase(Name, ModalCase)
    End Function

    ''' <summary>
    ''' Setter for the same eight values. ITMax and ITMin are adjacent Integers and must not be
    ''' swapped in the forward.
    ''' </summary>
    Private Function SetSolControlParameters(ByVal Name As String, ByVal TStat As Double, ByVal DTMax As Double, ByVal DTMin As Double, ByVal FTol As Double, ByVal ETol As Double, ByVal ITMax As Integer, ByVal ITMin As Integer, ByVal Cf As Double) As Integer Implements cCaseModalHistoryNonlinear.SetSolControlParameters
        Return ObjInner.SetSolControlParameters(Name, TStat, DTMax, DTMin, FTol, ETol, ITMax, ITMin, Cf)
    End Function

    Private Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer Implements cCaseModalHistoryNonlinear.SetTimeStep
        Return ObjInner.SetTimeStep(Name, NStep, Dt)
    End Function

End Class
#End Region
#Region "General Analysis Case Wrappers"

'''<summary>
'''CCaseBuckling Wrapper
'''</summary>
Friend Class wCaseBuckling
    Inherits cWrapper(Of cCaseBuckling)
    Implements cCaseBuckling

    ''' <summary>
    ''' Wraps cCaseBuckling and adds no checks of its own.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseBuckling.GetInitialCase
        Return ObjInner.GetInitialCase(Name, InitialCase)
    End Function

    ''' <summary>
    ''' Carries only three arrays, LoadType, LoadName and SF, unlike the ten-argument GetLoads of
    ''' the history wrappers.
    ''' </summary>
    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseBuckling.GetLoads
        Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function

    ''' <summary>
    ''' NumBucklingModes and EigenTol come back ByRef from the inner call.
    ''' </summary>
    Private Function GetParameters(ByVal Name As String, ByRef NumBucklingModes As Integer, ByRef EigenTol As Double) As Integer Implements cCaseBuckling.GetParameters
        Return ObjInner.GetParameters(Name, NumBucklingModes, EigenTol)
    End Function

    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseBuckling.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseBuckling.SetInitialCase
        Return ObjInner.SetInitialCase(Name, InitialCase)
    End Function

    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer Implements cCaseBuckling.SetLoads
        Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, SF)
    End Function

    ''' <summary>
    ''' Values go across unchecked, so a mode count of zero or below reaches the inner object
    ''' unchanged.
    ''' </summary>
    Private Function SetParameters(ByVal Name As String, ByVal NumBucklingModes As Integer, ByVal EigenTol As Double) As Integer Implements cCaseBuckling.SetParameters
        Return ObjInner.SetParameters(Name, NumBucklingModes, EigenTol)
    End Function

End Class


'''<summary>
'''CCaseHyperStatic Wrapper
'''</summary>
Friend Class wCaseHyperStatic
    Inherits cWrapper(Of cCaseHyperStatic)
    Implements cCaseHyperStatic

    ''' <summary>
    ''' Wraps cCaseHyperStatic, which has three members: a getter, its setter and SetCase.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    ''' <summary>
    ''' The second argument is named HyperStaticCase although the member is GetBaseCase. The wrapper
    ''' keeps the interface's names and relays the String ByRef.
    ''' </summary>
    Private Function GetBaseCase(ByVal Name As String, ByRef HyperStaticCase As String) As Integer Implements cCaseHyperStatic.GetBaseCase
        Return ObjInner.GetBaseCase(Name, HyperStaticCase)
    End Function

    Private Function SetBaseCase(ByVal Name As String, ByVal HyperStaticCase As String) As Integer Implements cCaseHyperStatic.SetBaseCase
        Return ObjInner.SetBaseCase(Name, HyperStaticCase)
    End Function

    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseHyperStatic.SetCase
        Return ObjInner.SetCase(Name)
    End Function

End Class


'''<summary>
'''CCaseModalEigen Wrapper
'''</summary>
Friend Class wCaseModalEigen
    Inherits cWrapper(Of cCaseModalEigen)
    Implements cCaseModalEigen

    ''' <summary>
    ''' Construction matches the other wrappers, but the version argument matters more here. The
    ''' guarded methods below depend on CheckVersionMethod, which this class does not define.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalEigen.GetInitialCase
        ' Every guarded method in this class and in wCaseModalRitz calls CheckVersionMethod with
        ' the same five arguments. When the call returns True, the inner object is never reached.
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetInitialCase(Name, InitialCase)
        End If
        ' On this path InitialCase keeps whatever the caller passed in, so a caller must test for
        ' -99 before reading it.
        Return -99
    End Function


    ''' <summary>
    ''' TargetPar is a Double array and StaticCorrect a Boolean array; both are relayed ByRef only
    ''' when the guard lets the call through.
    ''' </summary>
    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer Implements cCaseModalEigen.GetLoads
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, TargetPar, StaticCorrect)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' If CheckVersionMethod returns False, MaxModes and MinModes come back as written by the inner
    ''' call and its Integer is returned. If it returns True, both keep the caller's values and the
    ''' result is -99.
    ''' </summary>
    Private Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer Implements cCaseModalEigen.GetNumberModes
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetNumberModes(Name, MaxModes, MinModes)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' AllowAutoFreqShift is an Integer here, not a Boolean, and is relayed as such.
    ''' </summary>
    Private Function GetParameters(ByVal Name As String, ByRef EigenShiftFreq As Double, ByRef EigenCutOff As Double, ByRef EigenTol As Double, ByRef AllowAutoFreqShift As Integer) As Integer Implements cCaseModalEigen.GetParameters
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetParameters(Name, EigenShiftFreq, EigenCutOff, EigenTol, AllowAutoFreqShift)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' SetCase is the one member of this class with no guard. The inner SetCase runs even when
    ''' every other method here returns -99.
    ''' </summary>
    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalEigen.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalEigen.SetInitialCase
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetInitialCase(Name, InitialCase)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' When the guard blocks the call, none of the four ByRef arrays is passed on, so the caller's
    ''' arrays stay as they were.
    ''' </summary>
    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer Implements cCaseModalEigen.SetLoads
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, TargetPar, StaticCorrect)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' Same guard and same -99 result as GetNumberModes. MaxModes and MinModes are ByVal, so
    ''' nothing comes back either way.
    ''' </summary>
    Private Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer Implements cCaseModalEigen.SetNumberModes
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetNumberModes(Name, MaxModes, MinModes)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' When the guard passes, the four parameters go to the inner object unchecked.
    ''' </summary>
    Private Function SetParameters(ByVal Name As String, ByVal EigenShiftFreq As Double, ByVal EigenCutOff As Double, ByVal EigenTol As Double, ByVal AllowAutoFreqShift As Integer) As Integer Implements cCaseModalEigen.SetParameters
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetParameters(Name, EigenShiftFreq, EigenCutOff, EigenTol, AllowAutoFreqShift)
        End If
        Return -99
    End Function

End Class


'''<summary>
'''CCaseModalRitz Wrapper
'''</summary>
Friend Class wCaseModalRitz
    Inherits cWrapper(Of cCaseModalRitz)
    Implements cCaseModalRitz

    ''' <summary>
    ''' Mirrors wCaseModalEigen's layout and guard, but wraps cCaseModalRitz, which has no
    ''' GetParameters or SetParameters.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

    Private Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer Implements cCaseModalRitz.GetInitialCase
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetInitialCase(Name, InitialCase)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' RitzMaxCyc is an Integer array placed before the Double array TargetPar. This order differs
    ''' from the eigen wrapper's GetLoads.
    ''' </summary>
    Private Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef RitzMaxCyc() As Integer, ByRef TargetPar() As Double) As Integer Implements cCaseModalRitz.GetLoads
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetLoads(Name, NumberLoads, LoadType, LoadName, RitzMaxCyc, TargetPar)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' Identical in shape and guard to the eigen wrapper's GetNumberModes. A blocked call leaves
    ''' both ByRef Integers untouched.
    ''' </summary>
    Private Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer Implements cCaseModalRitz.GetNumberModes
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.GetNumberModes(Name, MaxModes, MinModes)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' Unguarded, like SetCase in wCaseModalEigen, so it always reaches ObjInner.
    ''' </summary>
    Private Function SetCase(ByVal Name As String) As Integer Implements cCaseModalRitz.SetCase
        Return ObjInner.SetCase(Name)
    End Function

    Private Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer Implements cCaseModalRitz.SetInitialCase
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetInitialCase(Name, InitialCase)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' RitzMaxCyc and TargetPar are relayed only if CheckVersionMethod returns False; otherwise the
    ''' result is -99 and nothing is forwarded.
    ''' </summary>
    Private Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef RitzMaxCyc() As Integer, ByRef TargetPar() As Double) As Integer Implements cCaseModalRitz.SetLoads
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetLoads(Name, NumberLoads, LoadType, LoadName, RitzMaxCyc, TargetPar)
        End If
        Return -99
    End Function

    ''' <summary>
    ''' The guard runs before the call, so on the blocked path the inner object never sees MaxModes
    ''' or MinModes.
    ''' </summary>
    Private Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer Implements cCaseModalRitz.SetNumberModes
        If Not CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            Return ObjInner.SetNumberModes(Name, MaxModes, MinModes)
        End If
        Return -99
    End Function

End Class

#End Region
