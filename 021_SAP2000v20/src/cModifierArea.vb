' Declares the COM contract for named area modifier sets, keyed by name. A set is written with
' SetModifiers and read with GetModifiers, both using a ByRef Double array, and can also be
' renamed, counted, listed or deleted.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("d1039899-26fb-4f27-add1-f60dfac8bc36")> _
Public Interface cModifierArea

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

End Interface
