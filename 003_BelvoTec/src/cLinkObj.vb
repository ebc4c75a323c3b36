' Declares the COM interface for creating, renaming, deleting, querying and assigning to link
' objects. AddByCoord and AddByPoint create an object and hand its name back through the ByRef
' Name. That name, or one from GetNameList, keys every later Get, Set and Delete call. Most
' mutating methods end with an Optional eItemType that defaults to Objects. The load members come
' in Set/Get/Delete triples per load kind, keyed by Name and LoadPat. DispIds are not declared in
' numeric order; callers bind by number, so only the numbers must stay stable.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("A829668D-FD06-49CE-8A0A-8644BA980A1A")> _
Public Interface cLinkObj
	
	''' <summary>
	''' Name is ByRef so the implementation can write the created object's name back. The optional
	''' arguments default to "Default" for PropName, "Global" for CSys, and False for IsSingleJoint.
	''' </summary>
	<DispId(1)> Function AddByCoord(XI As Double, YI As Double, ZI As Double, XJ As Double, YJ As Double, ZJ As Double, ByRef Name As String, Optional IsSingleJoint As Boolean = False, Optional PropName As String = "Default", Optional UserName As String = "", Optional CSys As String = "Global") As Integer
	<DispId(2)> Function AddByPoint(Point1 As String, Point2 As String, ByRef Name As String, Optional IsSingleJoint As Boolean = False, Optional PropName As String = "Default", Optional UserName As String = "") As Integer
	<DispId(3)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(4)> Function Count() As Integer
	''' <summary>
	''' The Optional ItemType defaults to eItemType.Objects. Pass another value to apply the call in
	''' a different item mode.
	''' </summary>
	<DispId(5)> Function Delete(Name As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(6)> Function GetElm(Name As String, ByRef Elm As String) As Integer
	<DispId(7)> Function GetGUID(Name As String, ByRef GUID As String) As Integer
	''' <summary>
	''' Advanced is a ByRef Boolean returned alongside Ang. The fuller axis data comes from
	''' GetLocalAxesAdvanced.
	''' </summary>
	<DispId(8)> Function GetLocalAxes(Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer
	<DispId(9)> Function GetLocalAxesAdvanced(Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer
	<DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(11)> Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
	<DispId(12)> Function GetProperty(Name As String, ByRef PropName As String) As Integer
	<DispId(13)> Function GetSelected(Name As String, ByRef Selected As Boolean) As Integer
	<DispId(14)> Function GetTransformationMatrix(Name As String, ByRef Value() As Double, Optional IsGlobal As Boolean = True) As Integer
	<DispId(15)> Function SetGroupAssign(Name As String, GroupName As String, Optional Remove As Boolean = False, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(16)> Function SetGUID(Name As String, Optional GUID As String = "") As Integer
	<DispId(17)> Function SetLocalAxes(Name As String, Ang As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	''' <summary>
	''' Although these arrays are inputs, they are declared ByRef, so the callee could alter or
	''' replace the caller's arrays. Pass copies if the originals must be kept unchanged.
	''' </summary>
	<DispId(18)> Function SetLocalAxesAdvanced(Name As String, Active As Boolean, AxVectOpt As Integer, AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, Plane2 As Integer, PlVectOpt As Integer, PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(19)> Function SetProperty(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(20)> Function SetSelected(Name As String, Selected As Boolean, Optional ItemType As eItemType = eItemType.Objects) As Integer
	''' <summary>
	''' DispId 33 is declared among the lower numbers. Position does not matter to dispatch, but any
	''' new member needs a number not already used in this interface.
	''' </summary>
	<DispId(33)> Function GetGroupAssign(Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
	
	''' <summary>
	''' Each Delete removes load by Name and LoadPat, matching the LoadPat used in the corresponding
	''' Set call.
	''' </summary>
	<DispId(22)> Function DeleteLoadDeformation(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(23)> Function DeleteLoadGravity(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(24)> Function DeleteLoadTargetForce(Name As String, LoadPat As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(25)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(26)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(27)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(28)> Function GetPropertyFD(Name As String, ByRef PropName As String) As Integer
	<DispId(29)> Function SetLoadDeformation(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	''' <summary>
	''' Replace defaults to True and CSys to "Global". The X, Y and Z components are plain ByVal
	''' Doubles, not arrays.
	''' </summary>
	<DispId(30)> Function SetLoadGravity(Name As String, LoadPat As String, X As Double, Y As Double, Z As Double, Optional Replace As Boolean = True, Optional CSys As String = "Global", Optional ItemType As eItemType = eItemType.Objects) As Integer
	''' <summary>
	''' DOF, F and RD are passed as ByRef arrays in a single call, unlike the single-value
	''' SetLoadGravity.
	''' </summary>
	<DispId(31)> Function SetLoadTargetForce(Name As String, LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer
	<DispId(32)> Function SetPropertyFD(Name As String, PropName As String, Optional ItemType As eItemType = eItemType.Objects) As Integer
	' Bridge
	<DispId(34)> Function GetBridgeObjectFoundationFlag(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef BObjName() As String, ByRef SpanIndex() As Integer, ByRef FoundationIndex() As Integer, ByRef Part() As eBridgeObjectFoundationPart, ByRef PartIndex() As Integer, Optional ByRef ItemType As eItemType = eItemType.Objects) As Integer
	''' <summary>
	''' Sets the foundation flag for one BObjName, span, foundation, part and part index per call.
	''' Its getter returns those fields as arrays and takes its ItemType as Optional ByRef.
	''' </summary>
	<DispId(35)> Function SetBridgeObjectFoundationFlag(Name As String, BObjName As String, SpanIndex As Integer, FoundationIndex As Integer, Part As eBridgeObjectFoundationPart, PartIndex As Integer, Optional ItemType As eItemType = eItemType.Objects) As Integer
	
End Interface
