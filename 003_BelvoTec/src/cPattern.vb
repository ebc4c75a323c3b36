' Declares the COM interface over named entries: count, list, rename and delete them, plus
' SetPattern, which takes only a Name.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("26D82192-9AC7-4F13-86C1-B0B572B013C9")> _
Public Interface cPattern
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(5)> Function SetPattern(Name As String) As Integer
	
End Interface
