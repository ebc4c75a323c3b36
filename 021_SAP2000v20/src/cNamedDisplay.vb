' Declares the COM contract for named displays, addressed by name. They can be renamed, counted,
' listed and deleted, and SaveToFile writes the display given by Name to Filepath.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("c320ea42-8ce0-4355-a427-20813ac70ab1")> _
Public Interface cNamedDisplay

	<System.Runtime.InteropServices.DispId(1)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(2)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(3)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(4)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function SaveToFile(ByVal Name As String, ByVal Filepath As String) As Integer

End Interface
