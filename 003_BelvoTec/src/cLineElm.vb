' Declares a COM-visible interface of read-only queries over line elements: apart from Count, each
' member is a Get function, and all of them except Count and GetNameList take an element Name
' string first. Values come back through ByRef parameters, while the Integer return value is kept
' apart from that data. The load getters share one shape: a NumberItems count, a set of ByRef
' arrays, and a trailing Optional eItemTypeElm selector that defaults to Element. Option Strict
' and Option Explicit forbid implicit narrowing conversions and undeclared variables in this file.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
''' <summary>
''' The fixed GUID is this interface's identity to COM clients. Changing it turns the interface into
''' a different type for every client already built against it.
''' </summary>
<Guid("1A209F44-7F85-40F3-B6FD-5D40E99C6F0D")> _
Public Interface cLineElm
	
	''' <summary>
	''' Late-bound callers dispatch on these DispId numbers, not on declaration order or names. Each
	''' number must stay unique within the interface and unchanged once clients use it.
	''' </summary>
	<DispId(1)> Function Count() As Integer
	<DispId(2)> Function GetEndLengthOffset(Name As String, ByRef Length1 As Double, ByRef Length2 As Double, ByRef RZ As Double) As Integer
	<DispId(3)> Function GetInsertionPoint(Name As String, ByRef Offset1() As Double, ByRef Offset2() As Double) As Integer
	''' <summary>
	''' Optional parameters must follow all required ones in Visual Basic, so any new parameter
	''' belongs before ItemTypeElm or must itself be Optional.
	''' </summary>
	<DispId(4)> Function GetLoadDistributed(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RD1() As Double, ByRef RD2() As Double, ByRef Dist1() As Double, ByRef Dist2() As Double, ByRef Val1() As Double, ByRef Val2() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(5)> Function GetLoadPoint(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef RelDist() As Double, ByRef Dist() As Double, ByRef Val() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(6)> Function GetLoadTemperature(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(7)> Function GetLocalAxes(Name As String, ByRef Ang As Double) As Integer
	<DispId(8)> Function GetMaterialOverwrite(Name As String, ByRef PropName As String) As Integer
	<DispId(9)> Function GetModifiers(Name As String, ByRef Value() As Double) As Integer
	<DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(11)> Function GetObj(Name As String, ByRef Obj As String, ByRef ObjType As Integer, ByRef RDI As Double, ByRef RDJ As Double) As Integer
	<DispId(12)> Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
	<DispId(13)> Function GetProperty(Name As String, ByRef PropName As String, ByRef ObjType As Integer, ByRef Var As Boolean, ByRef SVarRelStartLoc As Double, ByRef SVarTotalLength As Double) As Integer
	''' <summary>
	''' The arrays are ByRef, so the implementation can replace them with arrays of its own length.
	''' Read sizes from the returned arrays, not from what was passed in.
	''' </summary>
	<DispId(14)> Function GetReleases(Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer
	''' <summary>
	''' Each limit arrives as a pair: a Boolean ...Exists flag and a Double value, returned as
	''' separate out-parameters.
	''' </summary>
	<DispId(15)> Function GetTCLimits(Name As String, ByRef LimitCompressionExists As Boolean, ByRef LimitCompression As Double, ByRef LimitTensionExists As Boolean, ByRef LimitTension As Double) As Integer
	<DispId(16)> Function GetTransformationMatrix(Name As String, ByRef Value() As Double) As Integer
	<DispId(17)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(18)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(19)> Function GetLoadStrain(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF() As Integer, ByRef Val() As Double, ByRef PatternName() As String, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	''' <summary>
	''' This is the longest signature here: a count, two name arrays, six DOF Boolean arrays and
	''' twelve Double arrays, all ByRef.
	''' </summary>
	<DispId(20)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LineName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(21)> Function GetMatTemp(Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
	''' <summary>
	''' Uses NumberForces rather than NumberItems as its count, alongside the PDeltaForce, Dir and
	''' CSys arrays.
	''' </summary>
	<DispId(22)> Function GetPDeltaForce(Name As String, ByRef NumberForces As Integer, ByRef PDeltaForce() As Double, ByRef Dir() As Integer, ByRef CSys() As String) As Integer
	
End Interface
