' Declares the COM interface over named load patterns. Add creates a pattern with a type and an
' optional multiplier. Get and Set pairs read or change the type and multiplier by Name. ReadOnly
' properties expose the auto-load interfaces. DispId 15 is declared before 14, which dispatch
' ignores.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("C7697F21-4342-4B55-9FA5-BE23029499BA")> _
Public Interface cLoadPatterns
	
	''' <summary>
	''' SelfWTMultiplier defaults to 0 and AddAnalysisCase to True when the caller omits them.
	''' </summary>
	<DispId(1)> Function Add(Name As String, MyType As eLoadPatternType, Optional SelfWTMultiplier As Double = 0, Optional AddAnalysisCase As Boolean = True) As Integer
	<DispId(2)> ReadOnly Property AutoSeismic() As cAutoSeismic
	<DispId(3)> ReadOnly Property AutoWind() As cAutoWind
	<DispId(4)> Function ChangeName(Name As String, NewName As String) As Integer
	<DispId(5)> Function Count() As Integer
	<DispId(6)> Function Delete(Name As String) As Integer
	<DispId(7)> Function GetAutoSeismicCode(Name As String, ByRef CodeName As String) As Integer
	<DispId(8)> Function GetAutoWindCode(Name As String, ByRef CodeName As String) As Integer
	<DispId(9)> Function GetLoadType(Name As String, ByRef MyType As eLoadPatternType) As Integer
	<DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
	<DispId(11)> Function GetSelfWTMultiplier(Name As String, ByRef SelfWTMultiplier As Double) As Integer
	<DispId(12)> Function SetLoadType(Name As String, MyType As eLoadPatternType) As Integer
	<DispId(13)> Function SetSelfWTMultiplier(Name As String, SelfWTMultiplier As Double) As Integer
	<DispId(15)> ReadOnly Property AutoSeastate() As cAutoSeastate
	<DispId(14)> Function GetAutoWaveCode(Name As String, ByRef CodeName As String) As Integer
	<DispId(16)> ReadOnly Property AutoWindBridge() As cAutoWindBridge

End Interface
