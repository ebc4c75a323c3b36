' Declares a COM contract for plane elements that only queries the model: every member is Count or
' a Get method. The load getters return an item count with PlaneName and LoadPat arrays plus
' arrays of values for each load. Each load getter accepts an optional ItemTypeElm that defaults
' to Element.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("07976eff-5e88-41c2-91d9-b3d63373ef43")> _
Public Interface cPlaneElm

	<System.Runtime.InteropServices.DispId(1)> Function Count() As Integer

	''' <summary>
	''' This is the only load getter here whose Name lacks ByVal. VB passes an unmarked parameter
	''' ByVal, so it behaves the same as the others.
	''' </summary>
	<System.Runtime.InteropServices.DispId(2)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	''' <summary>
	''' The pore pressure, strain, surface pressure and temperature getters also return a
	''' PatternName array alongside their values. The rotate and uniform getters do not.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Function GetLoadPorePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetLoadRotate(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef Value() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef Component() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function GetLoadSurfacePressure(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef Face() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Value() As Double, ByRef PatternName() As String, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(8)> Function GetLoadUniform(ByVal Name As String, ByRef NumberItems As Integer, ByRef PlaneName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer

	<System.Runtime.InteropServices.DispId(9)> Function GetLocalAxes(ByVal Name As String, ByRef Ang As Double) As Integer

	<System.Runtime.InteropServices.DispId(10)> Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer

	<System.Runtime.InteropServices.DispId(11)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' GetObj returns only the object name, without the type or distances that the line element
	''' version gives.
	''' </summary>
	<System.Runtime.InteropServices.DispId(12)> Function GetObj(ByVal Name As String, ByRef Obj As String) As Integer

	''' <summary>
	''' Unlike the line and link element GetPoints, which return exactly two point names, this
	''' returns NumberPoints and a ByRef array. The count therefore comes back together with the
	''' names.
	''' </summary>
	<System.Runtime.InteropServices.DispId(13)> Function GetPoints(ByVal Name As String, ByRef NumberPoints As Integer, ByRef Point() As String) As Integer

	<System.Runtime.InteropServices.DispId(14)> Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer

	<System.Runtime.InteropServices.DispId(15)> Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

End Interface
