' Declares the COM contract for named cable modifier sets. It has the same members and DispIds as
' the area version under its own Guid, with values passed through a ByRef Double array by name.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("9c83b438-eb25-4ff2-9879-a1625cb58c49")> _
Public Interface cModifierCable

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(6)> Function SetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer

End Interface
