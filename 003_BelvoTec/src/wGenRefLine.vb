Option Explicit On
Imports System.Runtime.CompilerServices
''' <summary>
''' Forwards reference line calls to the inner object and returns its integer result unchanged. A
''' line's overall settings pass through SetLine and GetLine, and its plan and elevation geometry
''' pass through the paired point methods as a count plus parallel arrays. Optional arguments are
''' filled in here and always passed on, so the inner object never sees one omitted.
''' </summary>
Friend Class wGenRefLine
	Inherits cWrapper(Of cGenRefLine)
	Implements cGenRefLine
	''' <summary>
	''' All five optional values are forwarded even when the caller omits them. Calling with only
	''' Name therefore sends a first station of 0, the Global system and zero offsets.
	''' </summary>
	Private Function cGenRefLine_ConvertLineToBLL(Name As String, Optional FirstStation As Double = 0, Optional CSys As String = "Global", Optional OffsetX As Double = 0, Optional OffsetY As Double = 0, Optional OffsetZ As Double = 0) As Integer Implements cGenRefLine.ConvertLineToBLL
		Return ObjInner.ConvertLineToBLL(Name, FirstStation, CSys, OffsetX, OffsetY, OffsetZ)
	End Function
	Private Function cGenRefLine_Count() As Integer Implements cGenRefLine.Count
		Return ObjInner.Count()
	End Function
	Private Function cGenRefLine_Delete(Name As String) As Integer Implements cGenRefLine.Delete
		Return ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' GetLine returns no coordinate system, although SetLine takes one, so reading then writing
	''' back a line does not carry over the CSys that was originally set.
	''' </summary>
	Private Function cGenRefLine_GetLine(Name As String, ByRef DiscLength As Double, ByRef DiscAngle As Double, ByRef Color As Integer, ByRef Visible As Boolean) As Integer Implements cGenRefLine.GetLine
		Return ObjInner.GetLine(Name, DiscLength, DiscAngle, Color, Visible)
	End Function
	''' <summary>
	''' The getters accept an optional CSys for the returned coordinates, while SetLineElevPoints
	''' and SetLinePlanPoints take none. The counts come back through NumberPoints.
	''' </summary>
	Private Function cGenRefLine_GetLineElevPoints(Name As String, ByRef NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef S() As Double, ByRef Z() As Double, Optional CSys As String = "Global") As Integer Implements cGenRefLine.GetLineElevPoints
		Return ObjInner.GetLineElevPoints(Name, NumberPoints, CurveType, Value1, Value2, Value3, S, Z, CSys)
	End Function
	Private Function cGenRefLine_GetLinePlanPoints(Name As String, ByRef NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef X() As Double, ByRef Y() As Double, Optional CSys As String = "Global") As Integer Implements cGenRefLine.GetLinePlanPoints
		Return ObjInner.GetLinePlanPoints(Name, NumberPoints, CurveType, Value1, Value2, Value3, X, Y, CSys)
	End Function
	Private Function cGenRefLine_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cGenRefLine.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' Color defaults to -1 and Visible to True, and both are passed through as given.
	''' </summary>
	Private Function cGenRefLine_SetLine(Name As String, DiscLength As Double, DiscAngle As Double, Optional CSys As String = "Global", Optional Color As Integer = -1, Optional Visible As Boolean = True) As Integer Implements cGenRefLine.SetLine
		Return ObjInner.SetLine(Name, DiscLength, DiscAngle, CSys, Color, Visible)
	End Function
	''' <summary>
	''' NumberPoints is taken by value and is not compared with the array lengths here. A count
	''' larger than the arrays reaches the inner call as is.
	''' </summary>
	Private Function cGenRefLine_SetLineElevPoints(Name As String, NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef S() As Double, ByRef Z() As Double) As Integer Implements cGenRefLine.SetLineElevPoints
		Return ObjInner.SetLineElevPoints(Name, NumberPoints, CurveType, Value1, Value2, Value3, S, Z)
	End Function
	Private Function cGenRefLine_SetLinePlanPoints(Name As String, NumberPoints As Integer, ByRef CurveType() As Integer, ByRef Value1() As Double, ByRef Value2() As Double, ByRef Value3() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer Implements cGenRefLine.SetLinePlanPoints
		Return ObjInner.SetLinePlanPoints(Name, NumberPoints, CurveType, Value1, Value2, Value3, X, Y)
	End Function
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
