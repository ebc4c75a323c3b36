' Declares the COM contract for named lines defined by DiscLength and DiscAngle settings plus two
' point lists. Plan points give X and Y; elevation points give S and Z. Each point list also
' carries CurveType and three Value arrays. The point getters accept an optional CSys that
' defaults to "Global", while the point setters take no CSys.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Guid("ab690853-f9e6-46f6-900d-eb7dc350efb3")> _
Public Interface cGenRefLine

	''' <summary>
	''' Omitted arguments arrive as FirstStation 0, CSys "Global", and zero X, Y and Z offsets.
	''' </summary>
	<DispId(1)> _
	Function ConvertLineToBLL(ByVal Name As String, Optional ByVal FirstStation As Double = 0, Optional ByVal CSys As String = "Global", Optional ByVal OffsetX As Double = 0, Optional ByVal OffsetY As Double = 0, Optional ByVal OffsetZ As Double = 0) As Integer

	<DispId(2)> _
	Function Count() As Integer

	<DispId(3)> _
	Function Delete(ByVal Name As String) As Integer

	<DispId(4)> _
	Function GetLine(ByVal Name As String, ByRef DiscLength As Double, ByRef DiscAngle As Double, ByRef Color As Integer, ByRef Visible As Boolean) As Integer

	<DispId(5)> _
	Function GetLineElevPoints(ByVal Name As String, ByRef NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef S() As Double, ByRef Z() As Double, Optional ByVal CSys As String = "Global") As Integer

	<DispId(6)> _
	Function GetLinePlanPoints(ByVal Name As String, ByRef NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef X() As Double, ByRef Y() As Double, Optional ByVal CSys As String = "Global") As Integer

	<DispId(7)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' Color defaults to -1 and Visible to True. GetLine returns Color and Visible but not the CSys
	''' accepted here.
	''' </summary>
	<DispId(8)> _
	Function SetLine(ByVal Name As String, ByVal DiscLength As Double, ByVal DiscAngle As Double, Optional ByVal CSys As String = "Global", Optional ByVal Color As Integer = -1, Optional ByVal Visible As Boolean = True) As Integer

	<DispId(9)> _
	Function SetLineElevPoints(ByVal Name As String, ByVal NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef S() As Double, ByRef Z() As Double) As Integer

	''' <summary>
	''' CurveType, Value1 to Value3, X and Y are parallel arrays indexed by point, with NumberPoints
	''' passed separately.
	''' </summary>
	<DispId(10)> _
	Function SetLinePlanPoints(ByVal Name As String, ByVal NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer

End Interface
