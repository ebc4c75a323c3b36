' Declares fifteen COM-visible interfaces whose members read and write named settings, each keyed
' by a Name string passed first and each returning an Integer. No logic runs here; implementing
' classes supply the behaviour, and outside clients reach it through the fixed Guid on each
' interface and the DispId on every member. Getters hand values back through ByRef parameters and
' setters take scalars ByVal, with list data exchanged as arrays paired with a count such as
' NumberLoads or NumberItems. All fifteen interfaces have a SetCase member, and several share
' identical load-list, damping and time-step signatures, so a client can fill the same array
' layout for different interfaces. Option Strict Off permits implicit narrowing and late binding,
' while Option Explicit On still requires declared variables.
Option Strict Off
Option Explicit On
''' <summary>
''' The Guid is this interface's COM identity, so changing it breaks every client compiled against
''' it. Because .NET exposes interfaces as dual by default, clients bind both through DispIds and
''' through vtable slots in declaration order, so neither may be renumbered or reordered.
''' </summary>
<System.Runtime.InteropServices.Guid("333F8F5C-CEA5-4038-8FBA-35842D2A66BD")> _
Public Interface cCaseExternalResults

	''' <summary>
	''' Takes only the Name, so any other settings must be written through the interface's other
	''' members after this call.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function SetCase(ByVal Name As String) As Integer
	
	''' <summary>
	''' FirstStep and LastStep are both ByVal Integers with nothing else to tell them apart, so
	''' swapped positional arguments still compile. This interface has no getter, so these values
	''' cannot be read back through it.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function SetNumberSteps(ByVal Name As String, ByVal FirstStep As Integer, ByVal LastStep As Integer) As Integer
	
End Interface
''' <summary>
''' Each Set member mirrors its Get member parameter for parameter. The difference is that scalars
''' become ByVal inputs and arrays stay ByRef, so a value read by a getter can be passed straight
''' back to the matching setter.
''' </summary>
<System.Runtime.InteropServices.Guid("E8455780-39BB-427C-8279-56D715B80380")> _
Public Interface cCaseBuckling

	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' Returns NumberLoads together with three arrays: LoadType, LoadName and SF. The
	''' five-parameter shape is the same as the load members of the static linear, multistep and
	''' static nonlinear interfaces.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	''' <summary>
	''' Both values come back together, and the matching setter has no optional parameters. To
	''' change only EigenTol, a caller reads NumBucklingModes here first and passes it back
	''' unchanged.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetParameters(ByVal Name As String, ByRef NumBucklingModes As Integer, ByRef EigenTol As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	''' <summary>
	''' NumberLoads is an input here but an output on GetLoads. The arrays stay ByRef even though
	''' they only carry data in, which keeps the shape the type library exposes.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function SetParameters(ByVal Name As String, ByVal NumBucklingModes As Integer, ByVal EigenTol As Double) As Integer
	
End Interface
''' <summary>
''' Declaration order does not follow DispId order: GetLoads is declared first but carries DispId 3.
''' Late-bound callers use the DispId, while early-bound callers use the declared position.
''' </summary>
<System.Runtime.InteropServices.Guid("F77D9983-8F7A-4F70-912A-E9B84966FB4A")> _
Public Interface cCaseDirectHistoryLinear

	''' <summary>
	''' Carries eight arrays alongside NumberLoads: LoadType, LoadName, Func, SF, Tf, At, CSys and
	''' Ang. The same ten-parameter signature appears in both direct history and both modal history
	''' interfaces.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	''' <summary>
	''' Returns DampType plus six Doubles: DampA, DampB, DampF1, DampF2, DampD1 and DampD2. The same
	''' seven-value shape recurs in the nonlinear and modal interfaces.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' M is always an output here, while SetTimeIntegration makes it optional.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer
	
	''' <summary>
	''' NStep is an Integer count and Dt a Double. The setter takes the same pair ByVal in the same
	''' order.
	''' </summary>
	<System.Runtime.InteropServices.DispId(5)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function SetCase(ByVal Name As String) As Integer
	
	''' <summary>
	''' All seven values are required. To change one of them, read the current set with
	''' GetDampProportional and resend it.
	''' </summary>
	<System.Runtime.InteropServices.DispId(7)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(9)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	''' <summary>
	''' An omitted M is compiled into the call as 0. For example, SetTimeIntegration("A", t, a, b,
	''' g, th) reaches the implementation with M = 0.
	''' </summary>
	<System.Runtime.InteropServices.DispId(10)> Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
	
End Interface
''' <summary>
''' Shares the damping, initial-case, load, time-integration and time-step signatures of
''' cCaseDirectHistoryLinear, and adds geometric nonlinearity, solver control and mass source
''' members. The DispIds differ from the linear interface (GetLoads is 4 here, 3 there), so cached
''' DispIds cannot be reused across the two.
''' </summary>
<System.Runtime.InteropServices.Guid("83440F47-77E4-47C4-B433-05EBFCC9F533")> _
Public Interface cCaseDirectHistoryNonlinear

	<System.Runtime.InteropServices.DispId(4)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(1)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
	
	''' <summary>
	''' NLGeomType is a bare Integer, and nothing here limits its range.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' Ten outputs in a fixed order. From MaxIterCS onward the list matches cCaseStaticNonlinear,
	''' but the first two slots hold DTMax and DTMin as Doubles where that interface has two
	''' Integers.
	''' </summary>
	<System.Runtime.InteropServices.DispId(5)> Function GetSolControlParameters(ByVal Name As String, ByRef DTMax As Double, ByRef DTMin As Double, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function GetTimeIntegration(ByVal Name As String, ByRef IntegrationType As Integer, ByRef Alpha As Double, ByRef Beta As Double, ByRef Gamma As Double, ByRef Theta As Double, ByRef M As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(9)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
	
	''' <summary>
	''' The Integer written here is the one GetGeometricNonlinearity returns.
	''' </summary>
	<System.Runtime.InteropServices.DispId(10)> Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer

    <System.Runtime.InteropServices.DispId(11)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer

    <System.Runtime.InteropServices.DispId(12)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	''' <summary>
	''' All ten arguments are required and ByVal. UseEventStepping is the only Boolean, placed
	''' between TolConvD and TolEventD.
	''' </summary>
	<System.Runtime.InteropServices.DispId(13)> Function SetSolControlParameters(ByVal Name As String, ByVal DTMax As Double, ByVal DTMin As Double, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer
	
	''' <summary>
	''' M defaults to 0 when omitted, as in the linear interface.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> Function SetTimeIntegration(ByVal Name As String, ByVal IntegrationType As Integer, ByVal Alpha As Double, ByVal Beta As Double, ByVal Gamma As Double, ByVal Theta As Double, Optional ByVal M As Double = 0) As Integer
	
    <System.Runtime.InteropServices.DispId(15)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer

    ''' <summary>
    ''' mSource is returned as a string. The same pair appears in cCaseStaticNonlinear under DispIds
    ''' 20 and 21 rather than 16 and 17.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(16)> Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer

    <System.Runtime.InteropServices.DispId(17)> Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer
End Interface
''' <summary>
''' Holds only three members: a string read and written through GetBaseCase and SetBaseCase, plus
''' SetCase.
''' </summary>
<System.Runtime.InteropServices.Guid("0E2E41CE-4080-4A37-9548-766CF9EE4F58")> _
Public Interface cCaseHyperStatic

	''' <summary>
	''' The output parameter is named HyperStaticCase even though the method is GetBaseCase.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function GetBaseCase(ByVal Name As String, ByRef HyperStaticCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function SetBaseCase(ByVal Name As String, ByVal HyperStaticCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function SetCase(ByVal Name As String) As Integer
	
End Interface
''' <summary>
''' SetCase is declared first but carries DispId 5, so vtable order and DispId order diverge here.
''' </summary>
<System.Runtime.InteropServices.Guid("EC103A7C-3303-45D8-9A21-4F8F10EA0351")> _
Public Interface cCaseModalEigen

	<System.Runtime.InteropServices.DispId(5)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' This load list pairs LoadType and LoadName with a Double TargetPar array and a Boolean
	''' StaticCorrect array, unlike the SF-based lists elsewhere.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef TargetPar As Double(), ByRef StaticCorrect As Boolean()) As Integer
	
	''' <summary>
	''' MaxModes comes before MinModes, and both are Integers, so reversing them in a call still
	''' compiles.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer
	
	''' <summary>
	''' AllowAutoFreqShift is an Integer, not a Boolean, so callers pass a number.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetParameters(ByVal Name As String, ByRef EigenShiftFreq As Double, ByRef EigenCutOff As Double, ByRef EigenTol As Double, ByRef AllowAutoFreqShift As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef TargetPar As Double(), ByRef StaticCorrect As Boolean()) As Integer
	
	''' <summary>
	''' Arguments follow the getter's order: MaxModes, then MinModes.
	''' </summary>
	<System.Runtime.InteropServices.DispId(8)> Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(9)> Function SetParameters(ByVal Name As String, ByVal EigenShiftFreq As Double, ByVal EigenCutOff As Double, ByVal EigenTol As Double, ByVal AllowAutoFreqShift As Integer) As Integer
	
End Interface
''' <summary>
''' Offers four damping setters (constant, interpolated, overrides, proportional) and a GetDampType
''' reader, but no SetDampType. Unlike the nonlinear modal history interface, it has no initial-case
''' members.
''' </summary>
<System.Runtime.InteropServices.Guid("B70B5A1C-16C7-4D10-A302-EC5FE24CFAF2")> _
Public Interface cCaseModalHistoryLinear

	''' <summary>
	''' DispId 6 is declared first, ahead of DispIds 1 to 5, so this interface's vtable order
	''' differs from its DispId order.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(10)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(15)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(1)> Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer
	
	''' <summary>
	''' Returns DampType plus NumberItems and two arrays, Time and Damp, which NumberItems counts.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	''' <summary>
	''' Mode is an Integer array and Damp a Double array, both counted by NumberItems.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer
	
	''' <summary>
	''' MotionType is an Integer with no nonlinear counterpart: cCaseModalHistoryNonlinear declares
	''' no motion-type members.
	''' </summary>
	<System.Runtime.InteropServices.DispId(8)> Function GetMotionType(ByVal Name As String, ByRef MotionType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(9)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer
	
	''' <summary>
	''' Both arrays are passed ByRef while DampType and NumberItems are ByVal inputs.
	''' </summary>
	<System.Runtime.InteropServices.DispId(12)> Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	''' <summary>
	''' NumberItems comes first as a ByVal count, followed by the Mode and Damp arrays.
	''' </summary>
	<System.Runtime.InteropServices.DispId(13)> Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(14)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(16)> Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(17)> Function SetMotionType(ByVal Name As String, ByVal MotionType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(18)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
	
End Interface
''' <summary>
''' Repeats the linear interface's damping, load, modal-case and time-step members under different
''' DispIds. It adds initial-case members and an eight-value solver control set, and drops the
''' motion-type members.
''' </summary>
<System.Runtime.InteropServices.Guid("C5A3B33E-F2C6-496A-A385-9ED3D79C6636")> _
Public Interface cCaseModalHistoryNonlinear

	<System.Runtime.InteropServices.DispId(7)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(1)> Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer
	
	''' <summary>
	''' DTMax and DTMin sit in the second and third positions here, after TStat, whereas
	''' cCaseDirectHistoryNonlinear puts them first. Code moved between the two must shift arguments
	''' accordingly.
	''' </summary>
	<System.Runtime.InteropServices.DispId(9)> Function GetSolControlParameters(ByVal Name As String, ByRef TStat As Double, ByRef DTMax As Double, ByRef DTMin As Double, ByRef FTol As Double, ByRef ETol As Double, ByRef ITMax As Integer, ByRef ITMin As Integer, ByRef Cf As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(10)> Function GetTimeStep(ByVal Name As String, ByRef NStep As Integer, ByRef Dt As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(12)> Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(13)> Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(14)> Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(15)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(16)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer

    <System.Runtime.InteropServices.DispId(17)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef Tf As Double(), ByRef At As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(18)> Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer
	
	''' <summary>
	''' Takes the same eight values ByVal. ITMax and ITMin are the only Integers, between ETol and
	''' Cf.
	''' </summary>
	<System.Runtime.InteropServices.DispId(19)> Function SetSolControlParameters(ByVal Name As String, ByVal TStat As Double, ByVal DTMax As Double, ByVal DTMin As Double, ByVal FTol As Double, ByVal ETol As Double, ByVal ITMax As Integer, ByVal ITMin As Integer, ByVal Cf As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(20)> Function SetTimeStep(ByVal Name As String, ByVal NStep As Integer, ByVal Dt As Double) As Integer
	
End Interface
''' <summary>
''' Has no parameter members; it exposes only initial case, loads and mode count.
''' </summary>
<System.Runtime.InteropServices.Guid("E83B2610-52F7-400F-A8B4-A027F9B1546C")> _
Public Interface cCaseModalRitz

	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' The load list pairs LoadType and LoadName with an Integer RitzMaxCyc array and a Double
	''' TargetPar array.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef RitzMaxCyc As Integer(), ByRef TargetPar As Double()) As Integer
	
	''' <summary>
	''' Same MaxModes-then-MinModes order as cCaseModalEigen.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetNumberModes(ByVal Name As String, ByRef MaxModes As Integer, ByRef MinModes As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef RitzMaxCyc As Integer(), ByRef TargetPar As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function SetNumberModes(ByVal Name As String, ByVal MaxModes As Integer, ByVal MinModes As Integer) As Integer
	
End Interface
''' <summary>
''' Lane lists are read and written one entry at a time through a LoadNumber input. The other lists
''' come back whole.
''' </summary>
<System.Runtime.InteropServices.Guid("0FE55937-8CC4-4E3C-81DB-327F0DB8DBA0")> _
Public Interface cCaseMovingLoad

	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' LoadNumber is ByVal even on this getter, so each call returns the lanes for one LoadNumber
	''' only. NumberItems counts the MyName array.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetLanesLoaded(ByVal Name As String, ByVal LoadNumber As Integer, ByRef NumberItems As Integer, ByRef MyName As String()) As Integer
	
	''' <summary>
	''' This load list has no LoadType or LoadName arrays. It carries VehClass, SF, Min and Max
	''' arrays counted by NumberLoads.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef VehClass As String(), ByRef SF As Double(), ByRef Min As Double(), ByRef Max As Double()) As Integer
	
	''' <summary>
	''' Returns NumberItems and the SF array it counts.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetMultiLaneSF(ByVal Name As String, ByRef NumberItems As Integer, ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	''' <summary>
	''' NumberItems is the only count given, and it is ByVal. MyName stays ByRef like the other
	''' input arrays.
	''' </summary>
	<System.Runtime.InteropServices.DispId(7)> Function SetLanesLoaded(ByVal Name As String, ByVal LoadNumber As Integer, ByVal NumberItems As Integer, ByRef MyName As String()) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef VehClass As String(), ByRef SF As Double(), ByRef Min As Double(), ByRef Max As Double()) As Integer
	
	''' <summary>
	''' NumberItems and the SF array must be supplied together, matching what GetMultiLaneSF
	''' returns.
	''' </summary>
	<System.Runtime.InteropServices.DispId(9)> Function SetMultiLaneSF(ByVal Name As String, ByVal NumberItems As Integer, ByRef SF As Double()) As Integer
	
	''' <summary>
	''' Three Doubles returned in a fixed order: Vertical, Braking, Centrifugal. The setter takes
	''' them in the same order.
	''' </summary>
	<System.Runtime.InteropServices.DispId(10)> Function GetDirectionalFactors(ByVal Name As String, ByRef Vertical As Double, ByRef Braking As Double, ByRef Centrifugal As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetDirectionalFactors(ByVal Name As String, ByVal Vertical As Double, ByVal Braking As Double, ByVal Centrifugal As Double) As Integer
	
End Interface
''' <summary>
''' Damping members here use different shapes from the other interfaces. The constant form carries
''' two coefficients, and the interpolated form carries frequency arrays, with no overrides or
''' proportional members.
''' </summary>
<System.Runtime.InteropServices.Guid("1CD5C165-C391-4261-B5BA-D61E98B11CDB")> _
Public Interface cCasePowerSpectralDensity

	''' <summary>
	''' Returns two Doubles, HysConMassCoeff and HysConStiffCoeff, rather than the single Damp value
	''' other interfaces use.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function GetDampConstant(ByVal Name As String, ByRef HysConMassCoeff As Double, ByRef HysConStiffCoeff As Double) As Integer
	
	''' <summary>
	''' HysIntFreqUnits is an Integer flag. HysIntNumFreqs counts three parallel-shaped arrays:
	''' HysIntFreq, HysIntMassCoeff and HysIntStiffCoeff.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetDampInterpolated(ByVal Name As String, ByRef HysIntFreqUnits As Integer, ByRef HysIntNumFreqs As Integer, ByRef HysIntFreq As Double(), ByRef HysIntMassCoeff As Double(), ByRef HysIntStiffCoeff As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer
	
	''' <summary>
	''' Returns eleven outputs, including two count-and-array pairs (FreqNumModalDev with
	''' FreqModalDev, FreqNumSpecified with FreqSpecified) and three Booleans. ModalCase travels
	''' here as a string rather than through its own member.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetFreqData(ByVal Name As String, ByRef FreqFirst As Double, ByRef FreqLast As Double, ByRef FreqNumIncs As Integer, ByRef FreqAddModal As Boolean, ByRef FreqAddModalDev As Boolean, ByRef FreqAddSpecified As Boolean, ByRef ModalCase As String, ByRef FreqNumModalDev As Integer, ByRef FreqModalDev As Double(), ByRef FreqNumSpecified As Integer, ByRef FreqSpecified As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' Carries seven arrays counted by NumberLoads, with PhaseAngle in the slot where the history
	''' interfaces carry Tf and At.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef PhaseAngle As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(7)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function SetDampConstant(ByVal Name As String, ByVal HysConMassCoeff As Double, ByVal HysConStiffCoeff As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(9)> Function SetDampInterpolated(ByVal Name As String, ByVal HysIntFreqUnits As Integer, ByVal HysIntNumFreqs As Integer, ByRef HysIntFreq As Double(), ByRef HysIntMassCoeff As Double(), ByRef HysIntStiffCoeff As Double()) As Integer
	
	''' <summary>
	''' Counts are ByVal and their arrays ByRef, interleaved in the same order as GetFreqData.
	''' FreqNumModalDev must precede FreqModalDev, and FreqNumSpecified must precede FreqSpecified.
	''' </summary>
	<System.Runtime.InteropServices.DispId(10)> Function SetFreqData(ByVal Name As String, ByVal FreqFirst As Double, ByVal FreqLast As Double, ByVal FreqNumIncs As Integer, ByVal FreqAddModal As Boolean, ByVal FreqAddModalDev As Boolean, ByVal FreqAddSpecified As Boolean, ByVal ModalCase As String, ByVal FreqNumModalDev As Integer, ByRef FreqModalDev As Double(), ByVal FreqNumSpecified As Integer, ByRef FreqSpecified As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(12)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef PhaseAngle As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
End Interface
''' <summary>
''' Members 14 to 22 are declared out of DispId order: SetEccentricity (20) and SetLoads (21) come
''' before SetDampConstant (14). DispIds here run 1 to 24 with no repeats.
''' </summary>
<System.Runtime.InteropServices.Guid("395B5DCA-77DC-40D0-8039-851EA08CD216")> _
Public Interface cCaseResponseSpectrum

	<System.Runtime.InteropServices.DispId(1)> Function GetDampConstant(ByVal Name As String, ByRef Damp As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetDampInterpolated(ByVal Name As String, ByRef DampType As Integer, ByRef NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function GetDampOverrides(ByVal Name As String, ByRef NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function GetDampProportional(ByVal Name As String, ByRef DampType As Integer, ByRef DampA As Double, ByRef DampB As Double, ByRef DampF1 As Double, ByRef DampF2 As Double, ByRef DampD1 As Double, ByRef DampD2 As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function GetDampType(ByVal Name As String, ByRef DampType As Integer) As Integer
	
	''' <summary>
	''' Returns every override at once as Num with Diaph and Eccen arrays, while the setter handles
	''' one diaphragm per call.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> Function GetDiaphragmEccentricityOverride(ByVal Name As String, ByRef Num As Integer, ByRef Diaph As String(), ByRef Eccen As Double()) As Integer
	
	''' <summary>
	''' MyType is an Integer and SF a Double. SetDirComb takes them in the same order.
	''' </summary>
	<System.Runtime.InteropServices.DispId(7)> Function GetDirComb(ByVal Name As String, ByRef MyType As Integer, ByRef SF As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function GetEccentricity(ByVal Name As String, ByRef Eccen As Double) As Integer
	
	''' <summary>
	''' This load list has no LoadType array. It carries LoadName, Func, SF, CSys and Ang counted by
	''' NumberLoads.
	''' </summary>
	<System.Runtime.InteropServices.DispId(9)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(10)> Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer
	
	''' <summary>
	''' Returns MyType, F1, F2 and Td.
	''' </summary>
	<System.Runtime.InteropServices.DispId(11)> Function GetModalComb(ByVal Name As String, ByRef MyType As Integer, ByRef F1 As Double, ByRef F2 As Double, ByRef Td As Double) As Integer
	
	''' <summary>
	''' Identical to GetModalComb except that an Integer PeriodicRigidCombType is inserted between
	''' F2 and Td. Positional callers switching between the two must move Td one slot right.
	''' </summary>
	<System.Runtime.InteropServices.DispId(12)> Function GetModalComb_1(ByVal Name As String, ByRef MyType As Integer, ByRef F1 As Double, ByRef F2 As Double, ByRef PeriodicRigidCombType As Integer, ByRef Td As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(13)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(20)> Function SetEccentricity(ByVal Name As String, ByVal Eccen As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(21)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadName As String(), ByRef Func As String(), ByRef SF As Double(), ByRef CSys As String(), ByRef Ang As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(22)> Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(14)> Function SetDampConstant(ByVal Name As String, ByVal Damp As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(15)> Function SetDampInterpolated(ByVal Name As String, ByVal DampType As Integer, ByVal NumberItems As Integer, ByRef Time As Double(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(16)> Function SetDampOverrides(ByVal Name As String, ByVal NumberItems As Integer, ByRef Mode As Integer(), ByRef Damp As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(17)> Function SetDampProportional(ByVal Name As String, ByVal DampType As Integer, ByVal DampA As Double, ByVal DampB As Double, ByVal DampF1 As Double, ByVal DampF2 As Double, ByVal DampD1 As Double, ByVal DampD2 As Double) As Integer
	
	''' <summary>
	''' Writes a single Diaph and Eccen pair per call. Delete defaults to False when omitted, so a
	''' plain call with two arguments after Name does not request deletion.
	''' </summary>
	<System.Runtime.InteropServices.DispId(18)> Function SetDiaphragmEccentricityOverride(ByVal Name As String, ByVal Diaph As String, ByVal Eccen As Double, Optional ByVal Delete As Boolean = False) As Integer
	
	<System.Runtime.InteropServices.DispId(19)> Function SetDirComb(ByVal Name As String, ByVal MyType As Integer, ByVal SF As Double) As Integer
	
	''' <summary>
	''' Omitted arguments are compiled in as F1 = 1, F2 = 0 and Td = 60. For example,
	''' SetModalComb("A", 3) sends (3, 1, 0, 60).
	''' </summary>
	<System.Runtime.InteropServices.DispId(23)> Function SetModalComb(ByVal Name As String, ByVal MyType As Integer, Optional ByVal F1 As Double = 1, Optional ByVal F2 As Double = 0, Optional ByVal Td As Double = 60) As Integer
	
	''' <summary>
	''' Has the same defaults as SetModalComb, with PeriodicRigidCombType = 1 inserted before Td.
	''' For example, SetModalComb_1("A", 3) sends (3, 1, 0, 1, 60).
	''' </summary>
	<System.Runtime.InteropServices.DispId(24)> Function SetModalComb_1(ByVal Name As String, ByVal MyType As Integer, Optional ByVal F1 As Double = 1, Optional ByVal F2 As Double = 0, Optional ByVal PeriodicRigidCombType As Integer = 1, Optional ByVal Td As Double = 60) As Integer
	
End Interface
''' <summary>
''' Has the same five members, signatures and DispIds as cCaseStaticLinearMultistep. Only the Guid
''' tells the two apart to COM.
''' </summary>
<System.Runtime.InteropServices.Guid("AFBBFEC3-A696-4628-98BA-EDF144F9FB45")> _
Public Interface cCaseStaticLinear

	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
End Interface
''' <summary>
''' Matches cCaseStaticLinear member for member, so code written for one fits the other apart from
''' the interface it casts to.
''' </summary>
<System.Runtime.InteropServices.Guid("722483A6-2537-429A-A64D-D80CECE88395")> _
Public Interface cCaseStaticLinearMultistep

	<System.Runtime.InteropServices.DispId(1)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(4)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
End Interface
''' <summary>
''' Adds hinge unloading, load application, results saving and target force members to the static
''' load list. It shares its ten-value solver control list with cCaseDirectHistoryNonlinear from
''' MaxIterCS onward.
''' </summary>
<System.Runtime.InteropServices.Guid("90B5B01E-5F78-4106-9DA7-CD784885DE2B")> _
Public Interface cCaseStaticNonlinear

	<System.Runtime.InteropServices.DispId(1)> Function GetGeometricNonlinearity(ByVal Name As String, ByRef NLGeomType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(2)> Function GetHingeUnloading(ByVal Name As String, ByRef UnloadType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(3)> Function GetInitialCase(ByVal Name As String, ByRef InitialCase As String) As Integer
	
	''' <summary>
	''' Returns five numeric outputs followed by two strings, PointName and GDispl. The Integers
	''' LoadControl, DispType, Monitor and DOF are interleaved with the Double Displ, so argument
	''' order matters.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetLoadApplication(ByVal Name As String, ByRef LoadControl As Integer, ByRef DispType As Integer, ByRef Displ As Double, ByRef Monitor As Integer, ByRef DOF As Integer, ByRef PointName As String, ByRef GDispl As String) As Integer
	
	<System.Runtime.InteropServices.DispId(5)> Function GetLoads(ByVal Name As String, ByRef NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(6)> Function GetModalCase(ByVal Name As String, ByRef ModalCase As String) As Integer
	
	''' <summary>
	''' Returns one Boolean, two Integer state counts and another Boolean, in the order the setter
	''' takes them.
	''' </summary>
	<System.Runtime.InteropServices.DispId(7)> Function GetResultsSaved(ByVal Name As String, ByRef SaveMultipleSteps As Boolean, ByRef MinSavedStates As Integer, ByRef MaxSavedStates As Integer, ByRef PositiveOnly As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispId(8)> Function GetSolControlParameters(ByVal Name As String, ByRef MaxTotalSteps As Integer, ByRef MaxFailedSubSteps As Integer, ByRef MaxIterCS As Integer, ByRef MaxIterNR As Integer, ByRef TolConvD As Double, ByRef UseEventStepping As Boolean, ByRef TolEventD As Double, ByRef MaxLineSearchPerIter As Integer, ByRef TolLineSearch As Double, ByRef LineSearchStepFact As Double) As Integer
	
	''' <summary>
	''' Returns TolConvF, MaxIter, AccelFact and NoStop.
	''' </summary>
	<System.Runtime.InteropServices.DispId(9)> Function GetTargetForceParameters(ByVal Name As String, ByRef TolConvF As Double, ByRef MaxIter As Integer, ByRef AccelFact As Double, ByRef NoStop As Boolean) As Integer
	
	<System.Runtime.InteropServices.DispId(10)> Function SetCase(ByVal Name As String) As Integer
	
	<System.Runtime.InteropServices.DispId(11)> Function SetGeometricNonlinearity(ByVal Name As String, ByVal NLGeomType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(12)> Function SetHingeUnloading(ByVal Name As String, ByVal UnloadType As Integer) As Integer
	
	<System.Runtime.InteropServices.DispId(13)> Function SetInitialCase(ByVal Name As String, ByVal InitialCase As String) As Integer
	
	''' <summary>
	''' Every argument is required and ByVal, including both strings.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> Function SetLoadApplication(ByVal Name As String, ByVal LoadControl As Integer, ByVal DispType As Integer, ByVal Displ As Double, ByVal Monitor As Integer, ByVal DOF As Integer, ByVal PointName As String, ByVal GDispl As String) As Integer
	
	<System.Runtime.InteropServices.DispId(15)> Function SetLoads(ByVal Name As String, ByVal NumberLoads As Integer, ByRef LoadType As String(), ByRef LoadName As String(), ByRef SF As Double()) As Integer
	
	<System.Runtime.InteropServices.DispId(16)> Function SetModalCase(ByVal Name As String, ByVal ModalCase As String) As Integer
	
	''' <summary>
	''' Omitted arguments become MinSavedStates = 10, MaxSavedStates = 100 and PositiveOnly = True.
	''' For example, SetResultsSaved("A", True) sends (True, 10, 100, True).
	''' </summary>
	<System.Runtime.InteropServices.DispId(17)> Function SetResultsSaved(ByVal Name As String, ByVal SaveMultipleSteps As Boolean, Optional ByVal MinSavedStates As Integer = 10, Optional ByVal MaxSavedStates As Integer = 100, Optional ByVal PositiveOnly As Boolean = True) As Integer
	
	''' <summary>
	''' Takes ten required ByVal values. MaxTotalSteps and MaxFailedSubSteps are Integers here,
	''' where the direct history nonlinear form has two Doubles.
	''' </summary>
	<System.Runtime.InteropServices.DispId(18)> Function SetSolControlParameters(ByVal Name As String, ByVal MaxTotalSteps As Integer, ByVal MaxFailedSubSteps As Integer, ByVal MaxIterCS As Integer, ByVal MaxIterNR As Integer, ByVal TolConvD As Double, ByVal UseEventStepping As Boolean, ByVal TolEventD As Double, ByVal MaxLineSearchPerIter As Integer, ByVal TolLineSearch As Double, ByVal LineSearchStepFact As Double) As Integer
	
	<System.Runtime.InteropServices.DispId(19)> Function SetTargetForceParameters(ByVal Name As String, ByVal TolConvF As Double, ByVal MaxIter As Integer, ByVal AccelFact As Double, ByVal NoStop As Boolean) As Integer

    ''' <summary>
    ''' Same mass-source pair as cCaseDirectHistoryNonlinear, but under DispIds 20 and 21.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(20)> Function GetMassSource(ByVal Name As String, ByRef mSource As String) As Integer

    <System.Runtime.InteropServices.DispId(21)> Function SetMassSource(ByVal Name As String, ByVal mSource As String) As Integer
End Interface
