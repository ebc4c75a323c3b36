' Declares the COM interface for one span's solid girder section dimensions. Girder spacing is
' exchanged as a String array. Exterior and interior girders each get one scalar set of depth, top
' width and bottom width rather than per-girder arrays. Each Get/Set pair is keyed by Name and
' SpanName, returns values on Get through ByRef parameters, and returns an Integer.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

<Guid("352e08a8-a73b-4a29-b164-09c747817482")> _
Public Interface cBMVariationAssignConcreteSolidGirder

	''' <summary>
	''' General data holds only width. Girder depth is passed through the exterior and interior
	''' girder calls instead.
	''' </summary>
	<DispId(1)> Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String) As Integer

	<DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String) As Integer

	''' <summary>
	''' Spacing is ByRef in both Get and Set. On Get, the callee may replace the array, so its
	''' length after the call can differ from what was passed in.
	''' </summary>
	<DispId(3)> Function GetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer

	<DispId(4)> Function SetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer

	''' <summary>
	''' Takes a single slab thickness, unlike the top and bottom slab split of the box girder
	''' sections.
	''' </summary>
	<DispId(5)> Function GetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef SlabThickness As String) As Integer

	<DispId(6)> Function SetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByVal SlabThickness As String) As Integer

	''' <summary>
	''' Takes the same three values in the same order as the interior girder pair, so the two differ
	''' only in which girder they address.
	''' </summary>
	<DispId(7)> Function GetExteriorGirderData(ByVal Name As String, ByVal SpanName As String, ByRef GirderDepth As String, ByRef TopWidth As String, ByRef BottomWidth As String) As Integer

	<DispId(8)> Function SetExteriorGirderData(ByVal Name As String, ByVal SpanName As String, ByVal GirderDepth As String, ByVal TopWidth As String, ByVal BottomWidth As String) As Integer

	<DispId(9)> Function GetInteriorGirderData(ByVal Name As String, ByVal SpanName As String, ByRef GirderDepth As String, ByRef TopWidth As String, ByRef BottomWidth As String) As Integer

	<DispId(10)> Function SetInteriorGirderData(ByVal Name As String, ByVal SpanName As String, ByVal GirderDepth As String, ByVal TopWidth As String, ByVal BottomWidth As String) As Integer

	<DispId(11)> Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(12)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

	<DispId(13)> Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(14)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

End Interface
