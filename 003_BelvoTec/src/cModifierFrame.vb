' Declares a COM interface with the same six members and DispIds as cModifierArea. It covers
' counting, listing, renaming and deleting named entries, and reading or writing each entry's
' Double array.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("3CDC002D-7254-45AF-9F7C-F7201882DA8E")> _
Public Interface cModifierFrame
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetModifiers(Name As String, ByRef Value() As Double) As Integer
	<DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(6)> Function SetModifiers(Name As String, ByRef Value() As Double) As Integer
	
End Interface
