' Declares the COM interface over named mass sources. It covers listing, counting, renaming and
' deleting them, getting or setting the default one, and reading or writing each source's flags
' and load list. GetMassSource and SetMassSource take the same fields in the same order.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("78A0DABE-1000-4C76-B37C-2041C06B34F8")> _
Public Interface cMassSource
	
	<DispId(1)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(2)> Function Count() As Integer
	<DispId(3)> Function Delete(Name As String) As Integer
	<DispId(4)> Function GetDefault(ByRef Name As String) As Integer
	<DispId(5)> Function GetMassSource(Name As String, ByRef MassFromElements As Boolean, ByRef MassFromMasses As Boolean, ByRef MassFromLoads As Boolean, ByRef IsDefault As Boolean, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer
	<DispId(6)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(7)> Function SetDefault(Name As String) As Integer
	''' <summary>
	''' NumberLoads is passed alongside the LoadPat and SF arrays, and every parameter is required,
	''' including IsDefault.
	''' </summary>
	<DispId(8)> Function SetMassSource(Name As String, MassFromElements As Boolean, MassFromMasses As Boolean, MassFromLoads As Boolean, IsDefault As Boolean, NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer
	
End Interface
