' Declares the COM contract for load patterns, keyed by name. Add creates a pattern with a type,
' and Set and Get calls change or read its type and self-weight multiplier. Read-only properties
' expose the automatic seismic, wind and seastate interfaces, and matching getters read the code
' name a pattern uses.
Option Strict Off
Option Explicit On

<System.Runtime.InteropServices.Guid("fbdd4424-eeb3-48c8-9f49-d0db132c9354")> _
Public Interface cLoadPatterns

	''' <summary>
	''' SelfWTMultiplier defaults to 0.0 and AddAnalysisCase to True. Both defaults are compiled
	''' into callers, so changing them here only affects code rebuilt against this interface.
	''' </summary>
	<System.Runtime.InteropServices.DispId(1)> Function Add(ByVal Name As String, ByVal MyType As eLoadPatternType, Optional ByVal SelfWTMultiplier As Double = 0.0, Optional ByVal AddAnalysisCase As Boolean = True) As Integer

	<System.Runtime.InteropServices.DispId(2)> ReadOnly Property AutoSeismic() As cAutoSeismic

	<System.Runtime.InteropServices.DispId(3)> ReadOnly Property AutoWind() As cAutoWind

	<System.Runtime.InteropServices.DispId(4)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<System.Runtime.InteropServices.DispId(5)> Function Count() As Integer

	<System.Runtime.InteropServices.DispId(6)> Function Delete(ByVal Name As String) As Integer

	<System.Runtime.InteropServices.DispId(7)> Function GetAutoSeismicCode(ByVal Name As String, ByRef CodeName As String) As Integer

	<System.Runtime.InteropServices.DispId(8)> Function GetAutoWindCode(ByVal Name As String, ByRef CodeName As String) As Integer

	<System.Runtime.InteropServices.DispId(9)> Function GetLoadType(ByVal Name As String, ByRef MyType As eLoadPatternType) As Integer

	<System.Runtime.InteropServices.DispId(10)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	<System.Runtime.InteropServices.DispId(11)> Function GetSelfWTMultiplier(ByVal Name As String, ByRef SelfWTMultiplier As Double) As Integer

	<System.Runtime.InteropServices.DispId(12)> Function SetLoadType(ByVal Name As String, ByVal MyType As eLoadPatternType) As Integer

	<System.Runtime.InteropServices.DispId(13)> Function SetSelfWTMultiplier(ByVal Name As String, ByVal SelfWTMultiplier As Double) As Integer

	<System.Runtime.InteropServices.DispId(15)> ReadOnly Property AutoSeastate() As cAutoSeastate

	<System.Runtime.InteropServices.DispId(14)> Function GetAutoWaveCode(Name As String, ByRef CodeName As String) As Integer

End Interface
