' Declares a COM interface with the same six members and DispIds as cModifierArea. It covers
' counting, listing, renaming and deleting named entries, and reading or writing each entry's
' Double array.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("0340BDEC-EBF1-4F17-B2C1-C177673D2194")> _
Public Interface cModifierCable
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetModifiers(Name As String, ByRef Value() As Double) As Integer
	<DispId(5)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(6)> Function SetModifiers(Name As String, ByRef Value() As Double) As Integer
	
End Interface
