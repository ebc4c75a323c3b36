' Declares the COM interface for one span's dimensions of the advanced box girder section, the
' most detailed of the box girder variants. Single values travel as Strings, while girder
' thickness, girder spacing and top and bottom slab thickness travel as String arrays. Fillets are
' described three ways: a full set of eighteen positions F1 to F18, a fourteen-value set for each
' exterior girder, and six arrays for interior girders. Every member belongs to a Get/Set pair
' keyed by Name and SpanName that returns an Integer.
Option Strict On
Option Explicit On


Imports System
Imports System.Runtime.InteropServices

''' <summary>
''' This interface has its own Guid, separate from the other section interfaces, so each variant is
''' a distinct COM type even where parts of the member lists coincide.
''' </summary>
<Guid("480b708a-756e-4eaa-8b48-973d2fb8980f")> _
Public Interface cBMVariationAssignConcreteBoxGirderAdvanced

	''' <summary>
	''' BaseDepth takes the place of the TotalDepth used by the other box girder sections.
	''' </summary>
	<DispId(1)> Function GetGeneralData(ByVal Name As String, ByVal SpanName As String, ByRef TotalWidth As String, ByRef BaseDepth As String) As Integer

	<DispId(2)> Function SetGeneralData(ByVal Name As String, ByVal SpanName As String, ByVal TotalWidth As String, ByVal BaseDepth As String) As Integer

	''' <summary>
	''' Thickness is an array, while the two exterior girder angles are separate scalars. Because
	''' the array is ByRef, the callee can replace the caller's array outright, so its length after
	''' the call can differ from the length passed in.
	''' </summary>
	<DispId(3)> Function GetGirderThicknessAndOrientation(ByVal Name As String, ByVal SpanName As String, ByRef Thickness() As String, ByRef LeftExteriorGirderAngle As String, ByRef RightExteriorGirderAngle As String) As Integer

	''' <summary>
	''' Set also takes Thickness ByRef, as every array parameter in this interface does, so arrays
	''' are passed by reference in both directions.
	''' </summary>
	<DispId(4)> Function SetGirderThicknessAndOrientation(ByVal Name As String, ByVal SpanName As String, ByRef Thickness() As String, ByVal LeftExteriorGirderAngle As String, ByVal RightExteriorGirderAngle As String) As Integer

	<DispId(5)> Function GetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer

	<DispId(6)> Function SetGirderSpacingData(ByVal Name As String, ByVal SpanName As String, ByRef Spacing() As String) As Integer

	''' <summary>
	''' Top and bottom slab thickness are separate arrays exchanged in one call, so setting one
	''' means passing the other as well.
	''' </summary>
	<DispId(7)> Function GetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness() As String, ByRef BottomSlabThickness() As String) As Integer

	<DispId(8)> Function SetSlabThicknessData(ByVal Name As String, ByVal SpanName As String, ByRef TopSlabThickness() As String, ByRef BottomSlabThickness() As String) As Integer

	''' <summary>
	''' The eighteen positions are individual Strings, not an array, so Set needs all eighteen
	''' arguments. The vertical pair uses the same F1 to F18 order.
	''' </summary>
	<DispId(9)> Function GetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(10)> Function SetFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	<DispId(11)> Function GetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F3 As String, ByRef F4 As String, ByRef F5 As String, ByRef F6 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(12)> Function SetFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F3 As String, ByVal F4 As String, ByVal F5 As String, ByVal F6 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	''' <summary>
	''' The left exterior set carries fourteen of the eighteen positions: F3, F4 and F7 to F18. It
	''' omits F1, F2, F5 and F6. The right exterior set keeps F1 and F2 in place of F3 and F4, and
	''' both share F7 to F18.
	''' </summary>
	<DispId(13)> Function GetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F3 As String, ByRef F4 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(14)> Function SetLeftExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F3 As String, ByVal F4 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	''' <summary>
	''' This is the mirror of the left set, giving fourteen values. F5 and F6 appear in neither
	''' exterior set; they are reachable only through the full and interior calls.
	''' </summary>
	<DispId(15)> Function GetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(16)> Function SetRightExteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	''' <summary>
	''' Interior girders use six positions, F1 to F6, but each one is an array rather than a single
	''' value. All six are ByRef, so the callee may replace any of them.
	''' </summary>
	<DispId(17)> Function GetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer

	<DispId(18)> Function SetInteriorGirderFilletHorizontalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer

	''' <summary>
	''' The vertical left exterior set uses the same fourteen positions as its horizontal
	''' counterpart: F3, F4 and F7 to F18.
	''' </summary>
	<DispId(19)> Function GetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F3 As String, ByRef F4 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(20)> Function SetLeftExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F3 As String, ByVal F4 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	<DispId(21)> Function GetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1 As String, ByRef F2 As String, ByRef F7 As String, ByRef F8 As String, ByRef F9 As String, ByRef F10 As String, ByRef F11 As String, ByRef F12 As String, ByRef F13 As String, ByRef F14 As String, ByRef F15 As String, ByRef F16 As String, ByRef F17 As String, ByRef F18 As String) As Integer

	<DispId(22)> Function SetRightExteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByVal F1 As String, ByVal F2 As String, ByVal F7 As String, ByVal F8 As String, ByVal F9 As String, ByVal F10 As String, ByVal F11 As String, ByVal F12 As String, ByVal F13 As String, ByVal F14 As String, ByVal F15 As String, ByVal F16 As String, ByVal F17 As String, ByVal F18 As String) As Integer

	''' <summary>
	''' Has the same six-array shape as the horizontal interior call.
	''' </summary>
	<DispId(23)> Function GetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer

	<DispId(24)> Function SetInteriorGirderFilletVerticalDimensions(ByVal Name As String, ByVal SpanName As String, ByRef F1() As String, ByRef F2() As String, ByRef F3() As String, ByRef F4() As String, ByRef F5() As String, ByRef F6() As String) As Integer

	''' <summary>
	''' Overhang length and outer thickness are exchanged together, so Set cannot change one without
	''' passing the other. Each side has its own pair.
	''' </summary>
	<DispId(25)> Function GetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(26)> Function SetLeftOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

	<DispId(27)> Function GetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByRef OverhangLength As String, ByRef OuterThickness As String) As Integer

	<DispId(28)> Function SetRightOverhangDimensions(ByVal Name As String, ByVal SpanName As String, ByVal OverhangLength As String, ByVal OuterThickness As String) As Integer

	''' <summary>
	''' The two offsets are separate Strings rather than an array, so exactly two locations are
	''' expressible.
	''' </summary>
	<DispId(29)> Function GetTopSlabVerticalOffsetData(ByVal Name As String, ByVal SpanName As String, ByRef OffsetAtLocation1 As String, ByRef OffsetAtLocation2 As String) As Integer

	<DispId(30)> Function SetTopSlabVerticalOffsetData(ByVal Name As String, ByVal SpanName As String, ByVal OffsetAtLocation1 As String, ByVal OffsetAtLocation2 As String) As Integer

	''' <summary>
	''' Six radii, three per side, in the order top, outside bottom, inside bottom, with the left
	''' girder first. Set takes the same order, so a left value placed in a right slot lands on the
	''' other side.
	''' </summary>
	<DispId(31)> Function GetRadiusData(ByVal Name As String, ByVal SpanName As String, ByRef RadiusAtTopOfLeftGirder As String, ByRef RadiusAtOutsideBottomOfLeftGirder As String, ByRef RadiusAtInsideBottomOfLeftGirder As String, ByRef RadiusAtTopOfRightGirder As String, ByRef RadiusAtOutsideBottomOfRightGirder As String, ByRef RadiusAtInsideBottomOfRightGirder As String) As Integer

	<DispId(32)> Function SetRadiusData(ByVal Name As String, ByVal SpanName As String, ByVal RadiusAtTopOfLeftGirder As String, ByVal RadiusAtOutsideBottomOfLeftGirder As String, ByVal RadiusAtInsideBottomOfLeftGirder As String, ByVal RadiusAtTopOfRightGirder As String, ByVal RadiusAtOutsideBottomOfRightGirder As String, ByVal RadiusAtInsideBottomOfRightGirder As String) As Integer

End Interface
