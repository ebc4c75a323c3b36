' Declares the COM contract for named frame modifier sets. It has the same members and DispIds as
' the area and cable versions under its own Guid, reading and writing values through a ByRef
' Double array.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("a0afb918-9693-45b1-bc22-1abd396014fa")> _
Public Interface cModifierFrame

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

End Interface
