' Declares a COM-visible contract for line elements that only queries the model: every member is
' Count or a Get method, so nothing here changes the model. Each getter takes an element name,
' hands its results back through ByRef parameters, and returns an Integer whose meaning is set by
' the implementation. The load getters share one shape: an item count, a LineName array and a
' LoadPat array, then arrays of values for each load. Each also takes an optional ItemTypeElm that
' defaults to Element.
Option Strict Off
Option Explicit On

''' <summary>
''' The Guid fixes the interface identity that COM clients look up. Changing it leaves clients that
''' were built against the old value unable to find this interface.
''' </summary>
<System.Runtime.InteropServices.Guid("09a09893-1dc8-4a01-984c-265a4fa0a88a")> _
Public Interface cLineElm

	''' <summary>
	''' Late-bound COM callers invoke members by these DispId numbers. Each number must stay unique
	''' within the interface and unchanged, or callers that cached it will reach the wrong member.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(2)> Function GetEndLengthOffset(ByVal Name As String, ByRef Length1 As Double, ByRef Length2 As Double, ByRef RZ As Double) As Integer

	''' <summary>
	''' Offset1 and Offset2 are ByRef arrays, so the implementation may reallocate them. Callers
	''' should check their bounds after the call rather than rely on an array they sized in advance.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetInsertionPoint(ByVal Name As String, ByRef Offset1() As Double, ByRef Offset2() As Double) As Integer

	''' <summary>
	''' The ItemTypeElm default is compiled into each calling site, so changing it here only affects
	''' callers once they are rebuilt. NumberItems is returned with the arrays and gives the caller
	''' a count to iterate them by.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetLoadPoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double) As Integer

	<System.Runtime.InteropServices.DispId(8)> Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer

	<System.Runtime.InteropServices.DispId(9)> Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

	<System.Runtime.InteropServices.DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(11)> Function GetObj(ByVal Name As String, ByRef Obj As String, ByRef ObjType As Integer, ByRef RDI As Double, ByRef RDJ As Double) As Integer

	<System.Runtime.InteropServices.DispId(12)> Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer

	<System.Runtime.InteropServices.DispId(13)> Function GetProperty(ByVal Name As String, ByRef PropName As String, ByRef ObjType As Integer, ByRef Var As Boolean, ByRef SVarRelStartLoc As Double, ByRef SVarTotalLength As Double) As Integer

	<System.Runtime.InteropServices.DispId(14)> Function GetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer

	<System.Runtime.InteropServices.DispId(15)> Function GetTCLimits(ByVal Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer

	<System.Runtime.InteropServices.DispId(16)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

	''' <summary>
	''' Name has no passing keyword, and VB then passes it ByVal, so it behaves like the ByVal Name
	''' of the earlier getters.
	''' </summary>
	<System.Runtime.InteropServices.DispId(17)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(18)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(19)> Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	''' <summary>
	''' This getter returns six Boolean DOF arrays and twelve Double arrays, all ByRef. The caller
	''' declares them, but the implementation may resize them.
	''' </summary>
	<System.Runtime.InteropServices.DispId(20)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(21)> Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer

	''' <summary>
	''' Unlike the load getters, GetPDeltaForce takes no ItemTypeElm argument. It reports its forces
	''' through NumberForces together with the PDeltaForce, Dir and CSys arrays.
	''' </summary>
	<System.Runtime.InteropServices.DispId(22)> Function GetPDeltaForce(Name As String, ByRef NumberForces As Integer, ByRef PDeltaForce() As Double, ByRef Dir() As Integer, ByRef CSys() As String) As Integer

End Interface
