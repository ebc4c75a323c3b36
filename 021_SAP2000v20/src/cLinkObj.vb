' Declares the COM contract for creating, editing and querying link objects. AddByCoord and
' AddByPoint return the assigned name through ByRef Name, and that name is the key every other
' member takes. Most setters accept an optional ItemType that defaults to eItemType.Objects. Loads
' come in matching Get, Set and Delete groups for deformation, gravity and target force. Local
' axes have a simple angle form and an advanced form, whose getter and setter share one parameter
' list.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("060b1ed9-9ace-4ad8-a004-c22796d4e6c0")> _
Public Interface cLinkObj

	''' <summary>
	''' AddByCoord takes the two end coordinates in CSys, which defaults to "Global", and fills Name
	''' on return. IsSingleJoint, PropName and UserName are optional. Their defaults are compiled
	''' into the calling code, so editing them here does not change callers that are already built.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal IsSingleJoint As Boolean = False, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer

	''' <summary>
	''' AddByPoint takes existing point names instead of coordinates. Unlike AddByCoord, it has no
	''' CSys parameter.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal IsSingleJoint As Boolean = False, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer

	<System.Runtime.InteropServices.DispId(3)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(5)> Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function GetElm(ByVal Name As String, ByRef Elm As String) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer

	''' <summary>
	''' Advanced is returned alongside the angle, and the full advanced definition is read
	''' separately through GetLocalAxesAdvanced.
	''' </summary>
	<System.Runtime.InteropServices.DispId(8)> Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer

	<System.Runtime.InteropServices.DispId(9)> Function GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer

	<System.Runtime.InteropServices.DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(11)> Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer

	<System.Runtime.InteropServices.DispId(12)> Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer

	<System.Runtime.InteropServices.DispId(13)> Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer

	''' <summary>
	''' IsGlobal defaults to True. It has no counterpart on the link element
	''' GetTransformationMatrix, which takes only the name and the array.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer

	<System.Runtime.InteropServices.DispId(15)> Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(16)> Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer

	<System.Runtime.InteropServices.DispId(17)> Function SetLocalAxes(ByVal Name As String, ByVal Ang As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' This setter repeats the getter's parameters in the same order. Its scalars are ByVal inputs
	''' here, while the arrays stay ByRef, so values read from GetLocalAxesAdvanced match these
	''' parameter types and can be passed straight back.
	''' </summary>
	<System.Runtime.InteropServices.DispId(18)> Function SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(19)> Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(20)> Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' GetGroupAssign is declared after SetSelected but uses DispId 33. COM dispatch goes by these
	''' numbers, not by declaration order, so the lines can be reordered but the numbers must stay
	''' fixed.
	''' </summary>
	<System.Runtime.InteropServices.DispId(33)> Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() as String) as Integer

	''' <summary>
	''' The Delete load methods take Name and LoadPat without passing keywords, so both are ByVal.
	''' ItemType still defaults to Objects.
	''' </summary>
	<System.Runtime.InteropServices.DispId(22)> Function DeleteLoadDeformation(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(23)> Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(24)> Function DeleteLoadTargetForce(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' These getters follow the link element load getters, but they take eItemType, which defaults
	''' to Objects, instead of eItemTypeElm.
	''' </summary>
	<System.Runtime.InteropServices.DispId(25)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(26)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(27)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(28)> Function GetPropertyFD(Name As String, ByRef PropName As String) As Integer

	''' <summary>
	''' SetLoadDeformation takes one DOF flag array and one value array D. GetLoadDeformation
	''' instead returns six flag arrays and six value arrays, so values read back must be regrouped
	''' before they can be set again.
	''' </summary>
	<System.Runtime.InteropServices.DispId(29)> Function SetLoadDeformation(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' Replace defaults to True and CSys defaults to "Global". X, Y and Z are unmarked and
	''' therefore ByVal Doubles.
	''' </summary>
	<System.Runtime.InteropServices.DispId(30)> Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	''' <summary>
	''' SetLoadTargetForce takes DOF, F and RD arrays. That is a different layout from the getter,
	''' which returns six flag arrays and twelve value arrays.
	''' </summary>
	<System.Runtime.InteropServices.DispId(31)> Function SetLoadTargetForce(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

	<System.Runtime.InteropServices.DispId(32)> Function SetPropertyFD(Name As String, PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer

End Interface
