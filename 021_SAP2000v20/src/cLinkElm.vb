' Declares a COM contract for link elements that only queries the model, with the same pattern as
' the line element contract but fewer members. It covers Count, name listing, geometry, property
' and load getters. Each returns an Integer and passes its results through ByRef parameters.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("dd9ac3e2-3b6b-48d8-9289-f71722846992")> _
Public Interface cLinkElm

	<System.Runtime.InteropServices.DispId(1)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(2)> Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double) As Integer

	<System.Runtime.InteropServices.DispId(3)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' Unlike the line element GetObj, this one returns only the object name and type, with no RDI
	''' or RDJ distances.
	''' </summary>
	<System.Runtime.InteropServices.DispId(4)> Function GetObj(ByVal Name As String, ByRef Obj As String, ByRef ObjType As Integer) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

	''' <summary>
	''' The load getters here take Name without a passing keyword, which VB treats as ByVal. They
	''' return LinkName where the line element getters return LineName, and ItemTypeElm again
	''' defaults to Element.
	''' </summary>
	<System.Runtime.InteropServices.DispId(8)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(9)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(10)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	''' <summary>
	''' GetPropertyFD returns a property name separately from GetProperty, so reading both names
	''' takes two calls.
	''' </summary>
	<System.Runtime.InteropServices.DispId(11)> Function GetPropertyFD(Name As String, ByRef PropName As String) As Integer

End Interface
