' Declares the COM interface for one span's flat slab section dimensions: width and depth, two
' fillet positions, and each overhang, as four Get/Set pairs keyed by Name and SpanName. Unlike
' the box girder interfaces, it has no slab or girder thickness calls and no vertical fillet
' calls.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

<Guid("7d0c236e-a2c8-4e43-9c38-51af2b0ea01b")> _
Public Interface cBMVariationAssignConcreteFlatSlab

	<DispId(1)> Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef TotalDepth As String) As Integer

	<DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal TotalDepth As String) As Integer

	<DispId(3)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String) As Integer

	<DispId(4)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String) As Integer

	''' <summary>
	''' Overhangs still carry an outer thickness with their length, even though this section has no
	''' separate thickness call.
	''' </summary>
	<DispId(5)> Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(6)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

	<DispId(7)> Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(8)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

End Interface
