' Declares one COM interface per analysis case kind, each with its own Guid. Every member returns
' an Integer and takes the case name as its first argument, and every interface has a SetCase
' member. Getters return values through ByRef parameters, and the matching setters take the same
' values ByVal in the same order. Arrays stay ByRef, with a count such as NumberLoads or
' NumberItems passed ByVal before them. The three time-history interfaces share one ten-argument
' GetLoads/SetLoads signature, so the same load arrays fit any of them.
Imports System.Runtime.InteropServices

<Guid("F1A837CB-055F-4586-9FBD-DDD31DBCF0DD")> Public Interface cCaseBuckling
    <DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
    ''' <summary>
    ''' Returns NumberLoads with three ByRef arrays: LoadType, LoadName and SF.
    ''' </summary>
    <DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer
    <DispId(3)> Function GetParameters(ByVal Name As String, ByRef NumBucklingModes As Integer, ByRef EigenTol As Double) As Integer
    <DispId(4)> Function SetCase(ByVal Name As String) As Integer
    <DispId(5)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
    ''' <summary>
    ''' NumberLoads is passed separately from the three arrays, so the count and the array lengths
    ''' are two inputs the caller has to keep consistent.
    ''' </summary>
    <DispId(6)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef SF() As Double) As Integer
    <DispId(7)> Function SetParameters(ByVal Name As String, ByVal NumBucklingModes As Integer, ByVal EigenTol As Double) As Integer
End Interface

''' <summary>
''' DispIds here do not follow declaration order: GetLoads is declared first but has DispId 3.
''' Because the interface is dual, vtable slots follow declaration order while late-bound calls
''' follow DispId. Neither the order nor the numbers can change without breaking one kind of caller.
''' </summary>
<Guid("176F8C05-AFA0-4F18-A98A-9367C3DE444B")> Public Interface cCaseDirectHistoryLinear
    <DispId(3)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(1)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
    <DispId(2)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
    ''' <summary>
    ''' Returns six values ending with M. SetTimeIntegration makes M optional with default 0, so a
    ''' caller that omits it passes 0 rather than the current value.
    ''' </summary>
    <DispId(4)> Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer
    <DispId(5)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
    <DispId(6)> Function SetCase(ByVal Name As String) As Integer
    <DispId(7)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
    <DispId(8)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
    <DispId(9)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(10)> Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0) As Integer
    <DispId(11)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
End Interface

''' <summary>
''' As in the linear interface, GetLoads is declared first yet carries DispId 4, so vtable order and
''' DispId order differ here too.
''' </summary>
<Guid("A56F7F3A-13E4-4D8C-8977-B662EE2C546D")> Public Interface cCaseDirectHistoryNonlinear
    <DispId(4)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(1)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
    <DispId(2)> Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer
    <DispId(3)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
    ''' <summary>
    ''' The getter and setter list the same ten values in the same order, mixing Double, Integer and
    ''' Boolean. A positional caller must match each type slot, and UseEventStepping is the only
    ''' Boolean.
    ''' </summary>
    <DispId(5)> Function GetSolControlParameters(ByVal Name As String, ByRef DTMax As Double, ByRef DTMin As Double, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer
    <DispId(6)> Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer
    <DispId(7)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
    <DispId(8)> Function SetCase(ByVal Name As String) As Integer
    <DispId(9)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
    <DispId(10)> Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer
    <DispId(11)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
    <DispId(12)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(13)> Function SetSolControlParameters(ByVal Name As String, ByVal DTMax As Double, ByVal DTMin As Double, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer
    ''' <summary>
    ''' M is optional with default 0, matching the linear time-integration setter.
    ''' </summary>
    <DispId(14)> Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0) As Integer
    <DispId(15)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
    ''' <summary>
    ''' The mass source getter and setter are last in both declaration order and DispId order, so
    ''' the members before them keep their slots and ids.
    ''' </summary>
    <DispId(16)> Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer
    <DispId(17)> Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer
End Interface

''' <summary>
''' Only SetCase and SetNumberSteps are declared here; this interface has no getter for the step
''' range.
''' </summary>
<Guid("5F4A0C56-AE21-4CDE-9C80-C3537CA5304E")> Public Interface cCaseExternalResults
    <DispId(1)> Function SetCase(ByVal Name As String) As Integer
    ''' <summary>
    ''' FirstStep and LastStep are two separate Integer inputs in that order.
    ''' </summary>
    <DispId(2)> Function SetNumberSteps(ByVal Name As String, ByVal FirstStep As Integer, ByVal LastStep As Integer) As Integer
End Interface

<Guid("DD270BC9-93FF-4283-8DA5-120E0EDFAD8E")> Public Interface cCaseHyperStatic
    ''' <summary>
    ''' HyperStaticCase is returned ByRef. SetBaseCase takes the same value ByVal.
    ''' </summary>
    <DispId(1)> Function GetBaseCase(ByVal Name As String, ByRef HyperStaticCase As String) As Integer
    <DispId(2)> Function SetBaseCase(ByVal Name As String, ByVal HyperStaticCase As String) As Integer
    <DispId(3)> Function SetCase(ByVal Name As String) As Integer
End Interface

<Guid("69892206-F3D9-4AA5-BA07-DDFFD264CE94")> Public Interface cCaseModalEigen
    <DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
    ''' <summary>
    ''' TargetPar is a Double array and StaticCorrect a Boolean array, both returned ByRef next to
    ''' the load type and name arrays.
    ''' </summary>
    <DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer
    ''' <summary>
    ''' MaxModes comes before MinModes in both GetNumberModes and SetNumberModes, so positional
    ''' callers pass the maximum first.
    ''' </summary>
    <DispId(3)> Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer
    ''' <summary>
    ''' AllowAutoFreqShift is typed Integer, not Boolean, in both the getter and SetParameters.
    ''' </summary>
    <DispId(4)> Function GetParameters(ByVal Name As String, ByRef EigenShiftFreq As Double, ByRef EigenCutOff As Double, ByRef EigenTol As Double, ByRef AllowAutoFreqShift As Integer) As Integer
    <DispId(5)> Function SetCase(ByVal Name As String) As Integer
    <DispId(6)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
    <DispId(7)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef TargetPar() As Double, ByRef StaticCorrect() As Boolean) As Integer
    <DispId(8)> Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer
    <DispId(9)> Function SetParameters(ByVal Name As String, ByVal EigenShiftFreq As Double, ByVal EigenCutOff As Double, ByVal EigenTol As Double, ByVal AllowAutoFreqShift As Integer) As Integer
End Interface


''' <summary>
''' GetLoads, SetCase and SetLoads are declared first with DispIds 6, 10 and 15, and the rest follow
''' in DispId order. Vtable slots and dispatch ids therefore do not line up.
''' </summary>
<Guid("082E2096-768F-4CA2-B122-8E99A9654532")> Public Interface cCaseModalHistoryLinear
    <DispId(6)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(10)> Function SetCase(ByVal Name As String) As Integer
    <DispId(15)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType() As String, ByRef LoadName() As String, ByRef Func() As String, ByRef SF() As Double, ByRef Tf() As Double, ByRef At() As Double, ByRef CSys() As String, ByRef Ang() As Double) As Integer
    <DispId(1)> Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer
    ''' <summary>
    ''' Returns DampType and NumberItems with the Time and Damp arrays. SetDampInterpolated takes
    ''' the same four in the same order, with NumberItems ByVal.
    ''' </summary>
    <DispId(2)> Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer
    ''' <summary>
    ''' Mode is an Integer array and Damp a Double array, returned with NumberItems.
    ''' SetDampOverrides takes them in the same order.
    ''' </summary>
    <DispId(3)> Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer
    <DispId(4)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
    ''' <summary>
    ''' There is no SetDampType member. The damping setters declared are SetDampConstant,
    ''' SetDampInterpolated, SetDampOverrides and SetDampProportional.
    ''' </summary>
    <DispId(5)> Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer
    <DispId(7)> Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer
    <DispId(8)> Function GetMotionType(ByVal Name As String, ByRef MotionType As Integer) As Integer
    <DispId(9)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
    <DispId(11)> Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer
    <DispId(12)> Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time() As Double, ByRef Damp() As Double) As Integer
    <DispId(13)> Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode() As Integer, ByRef Damp() As Double) As Integer
    <DispId(14)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
    <DispId(16)> Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer
    <DispId(17)> Function SetMotionType(ByVal Name As String, ByVal MotionType As Integer) As Integer
    <DispId(18)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
End Interface
