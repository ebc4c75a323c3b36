' Declares the COM contract for named functions built from a generated shape (cosine, sine, ramp,
' sawtooth, triangular), from a file, or from user tables of times and values, either plain or
' periodic. Each form has a Get that returns its parameters through ByRef arguments and a Set that
' takes the same parameters in the same order. Getters hold DispIds 1 to 9 and setters 10 to 18,
' each setter exactly 9 above its getter.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("e2f67ab3-419f-4d9f-b643-faac4f5e9fe2")> _
Public Interface cFunctionTH

	<DispId(1)> _
	Function GetCosine(ByVal Name As String, ByRef CosineP As Double, ByRef CosineSteps As Integer, ByRef CosineCycles As Integer, ByRef CosineAmp As Double) As Integer

	<DispId(2)> _
	Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer) As Integer

	''' <summary>
	''' Same as GetFromFile with Dt returned last; both forms keep separate DispIds, so either
	''' signature can be called.
	''' </summary>
	<DispId(3)> _
	Function GetFromFile_1(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef Dt As Double) As Integer

	<DispId(4)> _
	Function GetRamp(ByVal Name As String, ByRef RampTime As Double, ByRef RampAmp As Double, ByRef RampMaxTime As Double) As Integer

	''' <summary>
	''' Shares the shape of the cosine and sine getters, except that the second value, SawTime, is a
	''' Double where they take an Integer Steps.
	''' </summary>
	<DispId(5)> _
	Function GetSawtooth(ByVal Name As String, ByRef SawP As Double, ByRef SawTime As Double, ByRef SawCycles As Integer, ByRef SawAmp As Double) As Integer

	<DispId(6)> _
	Function GetSine(ByVal Name As String, ByRef SineP As Double, ByRef SineSteps As Integer, ByRef SineCycles As Integer, ByRef SineAmp As Double) As Integer

	<DispId(7)> _
	Function GetTriangular(ByVal Name As String, ByRef TriP As Double, ByRef TriCycles As Integer, ByRef TriAmp As Double) As Integer

	<DispId(8)> _
	Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer

	<DispId(9)> _
	Function GetUserPeriodic(ByVal Name As String, ByRef UPCycles As Integer, ByRef NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer

	<DispId(10)> _
	Function SetCosine(ByVal Name As String, ByVal CosineP As Double, ByVal CosineSteps As Integer, ByVal CosineCycles As Integer, ByVal CosineAmp As Double) As Integer

	<DispId(11)> _
	Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10) As Integer

	''' <summary>
	''' When omitted, NumberFixed arrives as 10 and Dt as 0.02; SetFromFile has the same NumberFixed
	''' default but no Dt.
	''' </summary>
	<DispId(12)> _
	Function SetFromFile_1(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal Dt As Double = 0.02) As Integer

	<DispId(13)> _
	Function SetRamp(ByVal Name As String, ByVal RampTime As Double, ByVal RampAmp As Double, ByVal RampMaxTime As Double) As Integer

	<DispId(14)> _
	Function SetSawtooth(ByVal Name As String, ByVal SawP As Double, ByVal SawTime As Double, ByVal SawCycles As Integer, ByVal SawAmp As Double) As Integer

	<DispId(15)> _
	Function SetSine(ByVal Name As String, ByVal SineP As Double, ByVal SineSteps As Integer, ByVal SineCycles As Integer, ByVal SineAmp As Double) As Integer

	<DispId(16)> _
	Function SetTriangular(ByVal Name As String, ByVal TriP As Double, ByVal TriCycles As Integer, ByVal TriAmp As Double) As Integer

	<DispId(17)> _
	Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer

	''' <summary>
	''' UPCycles comes before NumberItems. NumberItems travels separately from the ByRef MyTime and
	''' Value arrays, so keeping it consistent with their lengths is up to the caller.
	''' </summary>
	<DispId(18)> _
	Function SetUserPeriodic(ByVal Name As String, ByVal UPCycles As Integer, ByVal NumberItems As Integer, ByRef MyTime() As Double, ByRef Value() As Double) As Integer

End Interface
