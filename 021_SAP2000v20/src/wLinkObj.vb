' Adapts the cLinkObj interface onto an inner object. Each interface member is a private method
' that passes its arguments, in the same order, to the like-named member of ObjInner (from the
' cWrapper base) and returns that member's Integer result unchanged. The class keeps no state of
' its own, and no member depends on another member being called first. ByRef parameters carry
' whatever the inner call writes back to the caller. Every member depends on ObjInner being
' usable, and that rests on whichever of the two base constructors ran. Option Strict Off lets VB
' accept late-bound calls and implicit narrowing conversions in this file.
Option Strict Off
Option Explicit On
''' <summary>
''' Friend limits the type to this assembly. Because the members are Private and bound only through
''' Implements, outside code can reach them only through a cLinkObj reference, never through a
''' wLinkObj variable.
''' </summary>
Friend Class wLinkObj
	Inherits cWrapper(Of cLinkObj)
	Implements cLinkObj
	
	''' <summary>
	''' Every optional argument, defaults included, is passed explicitly, so the inner member's own
	''' defaults never come into play. Name is ByRef, so any value the inner call assigns to it
	''' reaches the caller's variable. No Try block exists here or in any other member, so an
	''' exception from ObjInner goes straight to the caller.
	''' </summary>
	Private Function cLinkObj_AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal IsSingleJoint As Boolean = False, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer Implements cLinkObj.AddByCoord
		Return ObjInner.AddByCoord(XI, YI, ZI, XJ, YJ, ZJ, Name, IsSingleJoint, PropName, UserName, CSys)
	End Function
	''' <summary>
	''' This works like AddByCoord but without coordinates or CSys. Nothing is passed by name, so
	''' the order here must match the inner member's positional order.
	''' </summary>
	Private Function cLinkObj_AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal IsSingleJoint As Boolean = False, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer Implements cLinkObj.AddByPoint
		Return ObjInner.AddByPoint(Point1, Point2, Name, IsSingleJoint, PropName, UserName)
	End Function
	''' <summary>
	''' Nothing is checked here. Empty, equal or already-used names reach the inner object as given,
	''' and its Integer result is returned untouched.
	''' </summary>
	Private Function cLinkObj_ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cLinkObj.ChangeName
		Return ObjInner.ChangeName(Name, NewName)
	End Function
	''' <summary>
	''' The inner member is called without parentheses, which VB accepts for a parameterless call.
	''' The count is the return value itself, not a ByRef output.
	''' </summary>
	Private Function cLinkObj_Count() As Integer Implements cLinkObj.Count
		Return ObjInner.Count
	End Function
	''' <summary>
	''' ItemType defaults to eItemType.Objects and is forwarded like any other argument. The same
	''' default recurs on every setter and delete below.
	''' </summary>
	Private Function cLinkObj_Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.Delete
		Return ObjInner.Delete(Name, ItemType)
	End Function
	Private Function cLinkObj_GetElm(ByVal Name As String, ByRef Elm As String) As Integer Implements cLinkObj.GetElm
		Return ObjInner.GetElm(Name, Elm)
	End Function
	Private Function cLinkObj_GetGUID(ByVal Name As String, ByRef GUID As String) As Integer Implements cLinkObj.GetGUID
		Return ObjInner.GetGUID(Name, GUID)
	End Function
	Private Function cLinkObj_GetLocalAxes(ByVal Name As String, ByRef Ang As Double, ByRef Advanced As Boolean) As Integer Implements cLinkObj.GetLocalAxes
		Return ObjInner.GetLocalAxes(Name, Ang, Advanced)
	End Function
	''' <summary>
	''' Thirteen arguments are forwarded positionally. AxDir, AxPt, AxVect, PlDir, PlPt and PlVect
	''' are ByRef arrays, so arrays the inner call replaces land in the caller's variables. Swapping
	''' two same-typed parameters, such as AxVect and PlVect, would still compile and silently
	''' misroute data.
	''' </summary>
	Private Function cLinkObj_GetLocalAxesAdvanced(ByVal Name As String, ByRef Active As Boolean, ByRef AxVectOpt As Integer, ByRef AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByRef Plane2 As Integer, ByRef PlVectOpt As Integer, ByRef PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double) As Integer Implements cLinkObj.GetLocalAxesAdvanced
		Return ObjInner.GetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect)
	End Function
	Private Function cLinkObj_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cLinkObj.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	Private Function cLinkObj_GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer Implements cLinkObj.GetPoints
		Return ObjInner.GetPoints(Name, Point1, Point2)
	End Function
	Private Function cLinkObj_GetProperty(ByVal Name As String, ByRef PropName As String) As Integer Implements cLinkObj.GetProperty
		Return ObjInner.GetProperty(Name, PropName)
	End Function
	Private Function cLinkObj_GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer Implements cLinkObj.GetSelected
		Return ObjInner.GetSelected(Name, Selected)
	End Function
	''' <summary>
	''' Value is a ByRef array, so a replacement array from the inner call reaches the caller.
	''' IsGlobal defaults to True and is always passed on.
	''' </summary>
	Private Function cLinkObj_GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer Implements cLinkObj.GetTransformationMatrix
		Return ObjInner.GetTransformationMatrix(Name, Value, IsGlobal)
	End Function
	Private Function cLinkObj_SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetGroupAssign
		Return ObjInner.SetGroupAssign(Name, GroupName, Remove, ItemType)
	End Function
	Private Function cLinkObj_SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer Implements cLinkObj.SetGUID
		Return ObjInner.SetGUID(Name, GUID)
	End Function
	''' <summary>
	''' The link form takes a single angle, Ang, where the point wrapper's SetLocalAxes takes three
	''' values.
	''' </summary>
	Private Function cLinkObj_SetLocalAxes(ByVal Name As String, ByVal Ang As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLocalAxes
		Return ObjInner.SetLocalAxes(Name, Ang, ItemType)
	End Function
	''' <summary>
	''' The array inputs are ByRef even in this setter, so the inner call can still alter the
	''' caller's arrays. The layout mirrors GetLocalAxesAdvanced, with ItemType appended last.
	''' </summary>
	Private Function cLinkObj_SetLocalAxesAdvanced(ByVal Name As String, ByVal Active As Boolean, ByVal AxVectOpt As Integer, ByVal AxCSys As String, ByRef AxDir() As Integer, ByRef AxPt() As String, ByRef AxVect() As Double, ByVal Plane2 As Integer, ByVal PlVectOpt As Integer, ByVal PlCSys As String, ByRef PlDir() As Integer, ByRef PlPt() As String, ByRef PlVect() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLocalAxesAdvanced
		Return ObjInner.SetLocalAxesAdvanced(Name, Active, AxVectOpt, AxCSys, AxDir, AxPt, AxVect, Plane2, PlVectOpt, PlCSys, PlDir, PlPt, PlVect, ItemType)
	End Function
	Private Function cLinkObj_SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetProperty
		Return ObjInner.SetProperty(Name, PropName, ItemType)
	End Function
	Private Function cLinkObj_SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetSelected
		Return ObjInner.SetSelected(Name, Selected, ItemType)
	End Function
	Private Function cLinkObj_GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer Implements cLinkObj.GetGroupAssign
		Return ObjInner.GetGroupAssign(Name, NumberGroups, Groups)
	End Function
	Private Function cLinkObj_DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadDeformation
		Return ObjInner.DeleteLoadDeformation(Name, LoadPat, ItemType)
	End Function
	Private Function cLinkObj_DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadGravity
		Return ObjInner.DeleteLoadGravity(Name, LoadPat, ItemType)
	End Function
	Private Function cLinkObj_DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.DeleteLoadTargetForce
		Return ObjInner.DeleteLoadTargetForce(Name, LoadPat, ItemType)
	End Function
	''' <summary>
	''' NumberItems and fourteen ByRef arrays come back from the inner call: LinkName, LoadPat, the
	''' Boolean arrays DOF1 to DOF6, and the Double arrays U1 to R3. A reorder among same-typed
	''' arrays would compile unnoticed.
	''' </summary>
	Private Function cLinkObj_GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadDeformation
		Return ObjInner.GetLoadDeformation(Name, NumberItems, LinkName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, U1, U2, U3, R1, R2, R3, ItemType)
	End Function
	Private Function cLinkObj_GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadGravity
		Return ObjInner.GetLoadGravity(Name, NumberItems, LinkName, LoadPat, CSys, X, Y, Z, ItemType)
	End Function
	''' <summary>
	''' This is the widest forward in the class. It carries NumberItems plus twenty ByRef arrays:
	''' LinkName, LoadPat, six Boolean DOF arrays, six Double arrays P through M3, and six more T1
	''' to T6. T and T1 are separate arrays in separate positions.
	''' </summary>
	Private Function cLinkObj_GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.GetLoadTargetForce
		Return ObjInner.GetLoadTargetForce(Name, NumberItems, LinkName, LoadPat, DOF1, DOF2, DOF3, DOF4, DOF5, DOF6, P, V2, V3, T, M2, M3, T1, T2, T3, T4, T5, T6, ItemType)
	End Function
	Private Function cLinkObj_GetPropertyFD(ByVal Name As String, ByRef PropName As String) As Integer Implements cLinkObj.GetPropertyFD
		Return ObjInner.GetPropertyFD(Name, PropName)
	End Function
	''' <summary>
	''' DOF and D are passed ByRef as whole arrays. Their lengths are not checked here, so any size
	''' mismatch is left to the inner object.
	''' </summary>
	Private Function cLinkObj_SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef D() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadDeformation
		Return ObjInner.SetLoadDeformation(Name, LoadPat, DOF, D, ItemType)
	End Function
	''' <summary>
	''' Replace defaults to True here, while the point wrapper's load setters default Replace to
	''' False. A caller that omits it gets the interface's declared default.
	''' </summary>
	Private Function cLinkObj_SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadGravity
		Return ObjInner.SetLoadGravity(Name, LoadPat, X, Y, Z, Replace, CSys, ItemType)
	End Function
	''' <summary>
	''' Three arrays (DOF, F and RD) go through ByRef in this order. F and RD are both Double
	''' arrays, so exchanging them would compile but misroute values.
	''' </summary>
	Private Function cLinkObj_SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef DOF() As Boolean, ByRef F() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetLoadTargetForce
		Return ObjInner.SetLoadTargetForce(Name, LoadPat, DOF, F, RD, ItemType)
	End Function
	''' <summary>
	''' This pairs with GetPropertyFD and forwards PropName as given, with the usual ItemType
	''' default.
	''' </summary>
	Private Function cLinkObj_SetPropertyFD(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cLinkObj.SetPropertyFD
		Return ObjInner.SetPropertyFD(Name, PropName, ItemType)
	End Function
	''' <summary>
	''' VB picks this overload when the argument's static type is not String. For example, a
	''' variable declared As Object that holds a string still binds here at compile time.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	''' <summary>
	''' VB picks this overload for an argument typed String, such as a string literal. The value
	''' goes to the base constructor unchanged.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
