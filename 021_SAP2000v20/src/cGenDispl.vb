' Declares the COM contract for named items that each carry values at points. The item-level calls
' add, rename, count, delete, list, and read or set a type. The point-level calls count, delete,
' read and write points. GetPoint returns every point at once as parallel arrays: names and six
' values, U1 to U3 and R1 to R3. SetPoint writes one named point per call from an SF array.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("991e688b-f094-42a4-804e-87d91b66d59f")> _
Public Interface cGenDispl

	<DispId(1)> _
	Function Add(ByVal Name As String, ByVal MyType As Integer) As Integer

	<DispId(2)> _
	Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<DispId(3)> _
	Function Count() As Integer

	<DispId(4)> _
	Function CountPoint(ByVal Name As String, ByRef Count As Integer) As Integer

	<DispId(5)> _
	Function Delete(ByVal Name As String) As Integer

	<DispId(6)> _
	Function DeletePoint(ByVal Name As String, ByVal PointName As String) As Integer

	<DispId(7)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<DispId(8)> _
	Function GetPoint(ByVal Name As String, ByRef NumberItems As Integer, ByRef PointName() As String, ByRef U1() As Double, ByRef U2() As Double, ByRef U3() As Double, ByRef R1() As Double, ByRef R2() As Double, ByRef R3() As Double) As Integer

	''' <summary>
	''' GetTypeOAPI and SetTypeOAPI, at DispIds 12 and 13, use the same Name and MyType pair as
	''' SetType at 11.
	''' </summary>
	<DispId(12)> _
	Function GetTypeOAPI(ByVal name As String, ByRef MyType As Integer) As Integer

	<DispId(10)> _
	Function SetPoint(ByVal Name As String, ByVal PointName As String, ByRef SF() As Double) As Integer

	<DispId(11)> _
	Function SetType(ByVal Name As String, ByVal MyType As Integer) As Integer

	<DispId(13)> _
	Function SetTypeOAPI(ByVal Name As String, ByVal MyType As Integer) As Integer

End Interface
