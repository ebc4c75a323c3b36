' Declares the COM contract for named mass sources, one of which can be marked default.
' GetMassSource and SetMassSource take the same fields in the same order, so a definition read out
' can be written back after edits. In the setter, NumberLoads is passed ByVal next to the LoadPat
' and SF arrays it counts.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("13021f92-ac8e-4572-a478-8064791e16c0")> _
Public Interface cMassSource

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetDefault(ByRef Name As String) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetMassSource(ByVal Name As String, ByRef MassFromElements As Boolean, ByRef MassFromMasses As Boolean, ByRef MassFromLoads As Boolean, ByRef IsDefault As Boolean, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function SetDefault(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(8)> Function SetMassSource(ByVal Name As String, ByVal MassFromElements As Boolean, ByVal MassFromMasses As Boolean, ByVal MassFromLoads As Boolean, ByVal IsDefault As Boolean, ByVal NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer

End Interface
