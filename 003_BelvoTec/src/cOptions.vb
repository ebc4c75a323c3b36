' Declares the COM interface for the default function folder path and twelve display and tolerance
' settings. GetDimensions returns the settings through ByRef parameters. SetDimensions takes the
' same twelve in the same order, so calls can be mirrored field for field.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
<Guid("081D6706-2CBE-4FD8-A060-290CB95BE87B")> _
Public Interface cOptions
	
	<DispId(3)> Function GetDefaultFunctionFolder(ByRef Path As String) As Integer
	<DispId(4)> Function SetDefaultFunctionFolder(Path As String) As Integer
	<DispId(1)> Function GetDimensions(ByRef CuttingPlaneTol As Double, ByRef WorldSpacing As Double, ByRef NudgeValue As Double, ByRef PixelClickSize As Integer, ByRef PixelSnapSize As Integer, ByRef ScrLinThk As Integer, ByRef PrtLinThk As Integer, ByRef MaxFont As Integer, ByRef MinFont As Integer, ByRef ZoomStep As Integer, ByRef ShrinkFact As Integer, ByRef TextFileMaxChar As Integer) As Integer
	''' <summary>
	''' Every parameter is Optional with a default of 0. Callers can use named arguments to pass
	''' only the settings they mean to supply.
	''' </summary>
	<DispId(2)> Function SetDimensions(Optional CuttingPlaneTol As Double = 0, Optional WorldSpacing As Double = 0, Optional NudgeValue As Double = 0, Optional PixelClickSize As Integer = 0, Optional PixelSnapSize As Integer = 0, Optional ScrLinThk As Integer = 0, Optional PrtLinThk As Integer = 0, Optional MaxFont As Integer = 0, Optional MinFont As Integer = 0, Optional ZoomStep As Integer = 0, Optional ShrinkFact As Integer = 0, Optional TextFileMaxChar As Integer = 0) As Integer
	
End Interface
