' Declares the COM interface for one span's dimensions of the sloped box girder section. Six
' Get/Set pairs cover general data with exterior girder bottom offsets, slab and girder
' thicknesses, eight horizontal and eight vertical fillet positions, and each overhang. Get
' returns values through ByRef Strings, and Set takes the same values ByVal in the same order,
' keyed by Name and SpanName.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

<Guid("1d0a507c-a51e-43b6-963c-3702cbfb1f73")> _
Public Interface cBMVariationAssignConcreteBoxGirderSloped

	''' <summary>
	''' The left and right exterior girder bottom offsets are separate values, so the two sides can
	''' differ. Both are passed in one call with width and depth, so none of the four can be set
	''' alone.
	''' </summary>
	<DispId(1)> Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String, ByRef LeftExteriorGirderBottomOffset As String, ByRef RightExteriorGirderBottomOffset As String) As Integer

	<DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal TotalDepth As String, ByVal LeftExteriorGirderBottomOffset As String, ByVal RightExteriorGirderBottomOffset As String) As Integer

	<DispId(3)> Function GetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness As String, ByRef BottomSlabThickness As String, ByRef ExteriorGirderThickness As String, ByRef InteriorGirderThickness As String) As Integer

	<DispId(4)> Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByVal TopSlabThickness As String, ByVal BottomSlabThickness As String, ByVal ExteriorGirderThickness As String, ByVal InteriorGirderThickness As String) As Integer

	''' <summary>
	''' There are eight fillet positions, the same count as the radius and vertical sections. The
	''' vertical pair uses the same F1 to F8 order.
	''' </summary>
	<DispId(5)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String) As Integer

	<DispId(6)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String) As Integer

	<DispId(7)> Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String) As Integer

	<DispId(8)> Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String) As Integer

	''' <summary>
	''' Overhang length and outer thickness move together for each side, and left and right are
	''' separate calls.
	''' </summary>
	<DispId(9)> Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(10)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

	<DispId(11)> Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(12)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

End Interface
