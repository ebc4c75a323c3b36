' Declares a COM interface over named entries, each holding a Double array. Count and GetNameList
' enumerate the entries, ChangeName and Delete manage them, and GetModifiers and SetModifiers read
' and write the array.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("893466FB-06FB-41E9-924A-8495A48CA499")> _
Public Interface cModifierArea
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetModifiers(Name As String, ByRef Value() As Double) As Integer
	<DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(6)> Function SetModifiers(Name As String, ByRef Value() As Double) As Integer
	
End Interface
