' Exposes coordinate-system operations by forwarding each call unchanged to the inner cCoordSys
' object held by the cWrapper base, and returns that object's integer status as its own. Outputs
' reach the caller because every output parameter is declared ByRef here and passed straight
' through, so the caller's variables and arrays receive whatever the inner call writes. No state
' is kept in this class. The two constructors differ only in what they hand to the base: an
' existing object or a channel name.
Option Strict Off
Option Explicit On
Friend Class wCoordSys
    Inherits cWrapper(Of cCoordSys)
    Implements cCoordSys

	Public Function ChangeName(Name As String, NewName As String) As Integer Implements cCoordSys.ChangeName
		ChangeName = ObjInner.ChangeName(Name, NewName)
	End Function

	Public Function Count() As Integer Implements cCoordSys.Count
		Count = ObjInner.Count
	End Function

	Public Function Delete(Name As String) As Integer Implements cCoordSys.Delete
		Delete = ObjInner.Delete(Name)
	End Function

	''' <summary>
	''' Angles are passed in the order RZ, RY, RX, matching the inner signature by position. All
	''' three are Double, so swapping them here would silently exchange rotations with no compile
	''' error.
	''' </summary>
	Public Function GetCoordSys(Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef RZ As Double, ByRef RY As Double, ByRef RX As Double) As Integer Implements cCoordSys.GetCoordSys
		GetCoordSys = ObjInner.GetCoordSys(Name, X, Y, Z, RZ, RY, RX)
	End Function

	Public Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cCoordSys.GetNameList
		GetNameList = ObjInner.GetNameList(NumberNames, MyName)
	End Function

	Public Function GetTransformationMatrix(Name As String, ByRef Value() As Double) As Integer Implements cCoordSys.GetTransformationMatrix
		GetTransformationMatrix = ObjInner.GetTransformationMatrix(Name, Value)
	End Function

	''' <summary>
	''' SetCoordSys takes its values ByVal, so nothing flows back to the caller except the status
	''' code.
	''' </summary>
	Public Function SetCoordSys(Name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double) As Integer Implements cCoordSys.SetCoordSys
		SetCoordSys = ObjInner.SetCoordSys(Name, X, Y, Z, RZ, RY, RX)
	End Function

	''' <summary>
	''' The grid arrays come in X, Y, Z triples grouped by attribute. The inner call fills them
	''' along with NumXLines, NumYLines and NumZLines. Because the arrays are forwarded ByRef, the
	''' caller sees any array the callee allocates.
	''' </summary>
	Public Function GetCoordSys_2(name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumXLines As Integer, ByRef NumYLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDX() As String, ByRef GridLineIDY() As String, ByRef GridLineIDZ() As String, ByRef CoordinateX() As Double, ByRef CoordinateY() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeX() As String, ByRef LineTypeY() As String, ByRef LineTypeZ() As String, ByRef VisibleX() As Boolean, ByRef VisibleY() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocX() As String, ByRef BubbleLocY() As String, ByRef BubbleLocZ() As String, ByRef ColorX() As Integer, ByRef ColorY() As Integer, ByRef ColorZ() As Integer) As Integer Implements cCoordSys.GetCoordSys_2
		GetCoordSys_2 = ObjInner.GetCoordSys_2(name, x, y, z, rz, RY, RX, NumXLines, NumYLines, NumZLines, GridLineIDX, GridLineIDY, GridLineIDZ, CoordinateX, CoordinateY, CoordinateZ, LineTypeX, LineTypeY, LineTypeZ, VisibleX, VisibleY, VisibleZ, BubbleLocX, BubbleLocY, BubbleLocZ, ColorX, ColorY, ColorZ)
	End Function

	''' <summary>
	''' This has the same shape as GetCoordSys_2, with R, T, Z triples in place of X, Y, Z. Many
	''' neighbouring arguments share a type, so the order must stay aligned with the inner method or
	''' values land in the wrong array without warning.
	''' </summary>
	Public Function GetCoordSysCylindrical(name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumRLines As Integer, ByRef NumTLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDR() As String, ByRef GridLineIDT() As String, ByRef GridLineIDZ() As String, ByRef CoordinateR() As Double, ByRef CoordinateT() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeR() As String, ByRef LineTypeT() As String, ByRef LineTypeZ() As String, ByRef VisibleR() As Boolean, ByRef VisibleT() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocR() As String, ByRef BubbleLocT() As String, ByRef BubbleLocZ() As String, ByRef ColorR() As Integer, ByRef ColorT() As Integer, ByRef ColorZ() As Integer) As Integer Implements cCoordSys.GetCoordSysCylindrical
		GetCoordSysCylindrical = ObjInner.GetCoordSysCylindrical(name, x, y, z, rz, RY, RX, NumRLines, NumTLines, NumZLines, GridLineIDR, GridLineIDT, GridLineIDZ, CoordinateR, CoordinateT, CoordinateZ, LineTypeR, LineTypeT, LineTypeZ, VisibleR, VisibleT, VisibleZ, BubbleLocR, BubbleLocT, BubbleLocZ, ColorR, ColorT, ColorZ)
	End Function

	Public Function GetCoordSysType(Name As String, ByRef GridSysType As String) As Integer Implements cCoordSys.GetCoordSysType
		GetCoordSysType = ObjInner.GetCoordSysType(Name, GridSysType)
	End Function

	''' <summary>
	''' This wraps an already obtained inner object, while the constructor below gives the base a
	''' channel name instead.
	''' </summary>
	Sub New(objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Sub New(channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
