' Declares the COM interface for querying link elements by Name: a Count, a GetNameList, and Get
' functions that return values through ByRef parameters. The load getters reuse the
' count-plus-arrays shape with a trailing Optional eItemTypeElm defaulting to Element. Its DispIds
' run 1 to 11 in declaration order.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("92CC7DF8-136C-4607-AA14-F65027C4BE0C")> _
Public Interface cLinkElm
	
	<DispId(1)> Function Count() As Integer
	<DispId(2)> Function GetLocalAxes(Name As String, ByRef Ang As Double) As Integer
	<DispId(3)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	''' <summary>
	''' Unlike cLineElm.GetObj, this returns only Obj and ObjType, with no RDI or RDJ values.
	''' </summary>
	<DispId(4)> Function GetObj(Name As String, ByRef Obj As String, ByRef ObjType As Integer) As Integer
	<DispId(5)> Function GetPoints(Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
	<DispId(6)> Function GetProperty(Name As String, ByRef PropName As String) As Integer
	<DispId(7)> Function GetTransformationMatrix(Name As String, ByRef Value() As Double) As Integer
	<DispId(8)> Function GetLoadDeformation(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(9)> Function GetLoadGravity(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	<DispId(10)> Function GetLoadTargetForce(Name As String, ByRef NumberItems As Integer, ByRef LinkName() As String, ByRef LoadPat() As String, ByRef DOF1() As Boolean, ByRef DOF2() As Boolean, ByRef DOF3() As Boolean, ByRef DOF4() As Boolean, ByRef DOF5() As Boolean, ByRef DOF6() As Boolean, ByRef P() As Double, ByRef V2() As Double, ByRef V3() As Double, ByRef T() As Double, ByRef M2() As Double, ByRef M3() As Double, ByRef T1() As Double, ByRef T2() As Double, ByRef T3() As Double, ByRef T4() As Double, ByRef T5() As Double, ByRef T6() As Double, Optional ItemTypeElm As eItemTypeElm = eItemTypeElm.Element) As Integer
	''' <summary>
	''' GetPropertyFD returns a second property name, separate from the PropName that GetProperty
	''' returns.
	''' </summary>
	<DispId(11)> Function GetPropertyFD(Name As String, ByRef PropName As String) As Integer
	
End Interface
