' Declares the COM-visible entry point for assigning section variations to a span. Sixteen
' read-only properties each return a section-specific interface, and the remaining eleven
' functions cover settings that are not tied to one section type. Every function is keyed by a
' Name and SpanName pair and returns an Integer. Data moves through ByRef parameters on Get and
' through the parameter list on Set. Section-specific calls go through the interface that a
' property returns, using the same Name and SpanName pair as the calls here.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid is this interface's COM identity. Compiled clients bind to it together with the member
''' order and DispIds below, so adding, removing or reordering members under the same Guid breaks
''' them.
''' </summary>
<Guid("0f68a316-ab22-4681-94fa-53d4d92fcd67")> _
Public Interface cBMVariationAssign

	''' <summary>
	''' DispIds 1 to 16 are the properties and 17 to 27 are the functions. Late-bound callers
	''' dispatch by these numbers, so a new member must take an unused number rather than shifting
	''' the existing ones.
	''' </summary>
	<DispId(1)> ReadOnly Property ConcreteBoxGirderAASHTOPCIASBI() As BelvoTec.cBMVariationAssignConcreteBoxGirderAASHTOPCIASBI

	<DispId(2)> ReadOnly Property ConcreteBoxGirderAdvanced() As BelvoTec.cBMVariationAssignConcreteBoxGirderAdvanced

	<DispId(3)> ReadOnly Property ConcreteBoxGirderClipped() As BelvoTec.cBMVariationAssignConcreteBoxGirderClipped

	<DispId(4)> ReadOnly Property ConcreteBoxGirderRadius() As BelvoTec.cBMVariationAssignConcreteBoxGirderRadius

	<DispId(5)> ReadOnly Property ConcreteBoxGirderSloped() As BelvoTec.cBMVariationAssignConcreteBoxGirderSloped

	<DispId(6)> ReadOnly Property ConcreteBoxGirderSlopedMax() As BelvoTec.cBMVariationAssignConcreteBoxGirderSlopedMax

	<DispId(7)> ReadOnly Property ConcreteBoxGirderVertical() As BelvoTec.cBMVariationAssignConcreteBoxGirderVertical

	<DispId(8)> ReadOnly Property ConcreteFlatSlab() As BelvoTec.cBMVariationAssignConcreteFlatSlab

	<DispId(9)> ReadOnly Property ConcreteSolidGirder() As BelvoTec.cBMVariationAssignConcreteSolidGirder

	<DispId(10)> ReadOnly Property ConcreteTeeBeam() As BelvoTec.cBMVariationAssignConcreteTeeBeam

	<DispId(11)> ReadOnly Property PrecastConcreteIGirder() As BelvoTec.cBMVariationAssignPrecastConcreteIGirder

	<DispId(12)> ReadOnly Property PrecastConcreteSuperTGirder() As BelvoTec.cBMVariationAssignPrecastConcreteSuperTGirder

	<DispId(13)> ReadOnly Property PrecastConcreteUGirder() As BelvoTec.cBMVariationAssignPrecastConcreteUGirder

	<DispId(14)> ReadOnly Property SteelIGirder() As BelvoTec.cBMVariationAssignSteelIGirder

	<DispId(15)> ReadOnly Property SteelUGirder() As BelvoTec.cBMVariationAssignSteelUGirder

	<DispId(16)> ReadOnly Property User() As BelvoTec.cBMVariationAssignUser
	''' <summary>
	''' The definition type and ReferencedSpanName travel as a pair. SetDefinitionType takes both in
	''' one call, so the type cannot be changed without also passing a referenced span name.
	''' </summary>
	<DispId(17)> Function GetDefinitionType(ByVal Name As String, ByVal SpanName As String, ByRef DefinitionType As Integer, ByRef ReferencedSpanName As String) As Integer

	<DispId(18)> Function SetDefinitionType(ByVal Name As String, ByVal SpanName As String, ByVal DefinitionType As Integer, ByVal ReferencedSpanName As String) As Integer

	<DispId(19)> Function GetDistanceStartPoint(ByVal Name As String, ByVal SpanName As String, ByRef StartPoint As Integer) As Integer

	<DispId(20)> Function SetDistanceStartPoint(ByVal Name As String, ByVal SpanName As String, ByVal StartPoint As Integer) As Integer

	''' <summary>
	''' Cut line distances are Strings, like every dimension in these interfaces. Under Option
	''' Strict, any arithmetic on them in this codebase needs an explicit conversion.
	''' </summary>
	<DispId(21)> Function GetConcreteBoxGirderDesignData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabCutLineDistance As String, ByRef BottomSlabCutLineDistance As String) As Integer

	<DispId(22)> Function SetConcreteBoxGirderDesignData(ByVal Name As String, ByVal SpanName As String, ByVal TopSlabCutLineDistance As String, ByVal BottomSlabCutLineDistance As String) As Integer

	<DispId(23)> Function GetInsertionPoint(ByVal Name As String, ByVal SpanName As String, ByRef OffsetX As String, ByRef OffsetY As String) As Integer

	<DispId(24)> Function SetInsertionPoint(ByVal Name As String, ByVal SpanName As String, ByVal OffsetX As String, ByVal OffsetY As String) As Integer

	<DispId(25)> Function GetLiveLoadCurbLocations(ByVal Name As String, ByVal SpanName As String, ByRef DistToInsideEdgeOfLeftCurb As String, ByRef DistToInsideEdgeOfRightCurb As String, ByRef DistanceToCenterlineOfMedianCurb As String, ByRef WidthOfMedianCurb As String) As Integer

	<DispId(26)> Function SetLiveLoadCurbLocations(ByVal Name As String, ByVal SpanName As String, ByRef DistToInsideEdgeOfLeftCurb As String, ByRef DistToInsideEdgeOfRightCurb As String, ByRef DistanceToCenterlineOfMedianCurb As String, ByRef WidthOfMedianCurb As String) As Integer

	''' <summary>
	''' Takes only the Name and SpanName pair, with no values to read or write.
	''' </summary>
	<DispId(27)> Function ClearAllSpanVariations(ByVal Name As String, ByVal SpanName As String) As Integer

End Interface
