' Declares the COM interface that reads and writes one span's dimensions for the AASHTOPCIASBI box
' girder section, the type returned by the parent interface's ConcreteBoxGirderAASHTOPCIASBI
' property. Members come in Get/Set pairs with matching parameter order. Get returns values
' through ByRef Strings, and Set takes the same values ByVal.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

<Guid("87e03d5d-8b23-4fbf-923b-86ba6d758cc1")> _
Public Interface cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI

	<DispId(1)> Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String, ByRef BottomOffset As String) As Integer

	<DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal TotalDepth As String, ByVal BottomOffset As String) As Integer

	<DispId(3)> Function GetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness As String, ByRef BottomSlabThickness As String, ByRef GirderThickness As String) As Integer

	<DispId(4)> Function SetSlabAndGirderThicknessData(ByVal Name As String, ByVal SpanName As String, ByVal TopSlabThickness As String, ByVal BottomSlabThickness As String, ByVal GirderThickness As String) As Integer

	''' <summary>
	''' The horizontal and vertical fillet pairs both name their three values F1 to F3, in the same
	''' order.
	''' </summary>
	<DispId(5)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String) As Integer

	<DispId(6)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String) As Integer

	<DispId(7)> Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String) As Integer

	<DispId(8)> Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String) As Integer

	''' <summary>
	''' Unlike the other box girder sections, each overhang here carries only a length, with no
	''' outer thickness. Left and right are read and written by separate calls.
	''' </summary>
	<DispId(9)> Function GetLeftOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String) As Integer

	<DispId(10)> Function SetLeftOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String) As Integer

	<DispId(11)> Function GetRightOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String) As Integer

	<DispId(12)> Function SetRightOverhangDimension(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String) As Integer

End Interface
