' Declares a COM interface over named entries: count, list, rename and delete them by Name, or
' write one to the file path given in SaveToFile.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("683EB92B-9409-46DD-B8C9-D285C0AC253F")> _
Public Interface cNamedDisplay
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(5)> Function SaveToFile(Name As String, Filepath As String) As Integer
	
End Interface
