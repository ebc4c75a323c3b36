' Declares the COM contract for a named function defined either by a file or by a user table of
' frequencies and values. Each form has a Get that returns its settings through ByRef parameters
' and a Set that takes them in the same order.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("68dbc585-ad77-4557-a1ef-bb68fe962b71")> _
Public Interface cFunctionSS

	<DispId(1)> _
	Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef PreChars As Integer, ByRef PointsPerLine As Integer, ByRef ValueType As Integer, ByRef FreeFormat As Boolean, ByRef NumberFixed As Integer, ByRef FreqTypeInFile As Integer) As Integer

	<DispId(2)> _
	Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer

	''' <summary>
	''' When omitted, NumberFixed arrives as 10 and FreqTypeInFile as 1.
	''' </summary>
	<DispId(3)> _
	Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal PreChars As Integer, ByVal PointsPerLine As Integer, ByVal ValueType As Integer, ByVal FreeFormat As Boolean, Optional ByVal NumberFixed As Integer = 10, Optional ByVal FreqTypeInFile As Integer = 1) As Integer

	<DispId(4)> _
	Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef Frequency() As Double, ByRef Value() As Double) As Integer

End Interface
