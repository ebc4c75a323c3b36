' Declares the COM contract for named patterns. Patterns are renamed, counted, listed and deleted
' by name, and SetPattern takes only a name.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("afab9359-a317-439c-9ef8-aa18b6371a83")> _
Public Interface cPattern

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function SetPattern(ByVal Name As String) As Integer

End Interface
