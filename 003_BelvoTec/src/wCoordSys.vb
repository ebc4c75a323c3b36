' Provides the coordinate system interface by handing every call to the inner object and returning
' its integer result as is. The getters report through ByRef parameters: either six scalar
' placement values, or, in the two grid variants, the same six values followed by line counts and
' arrays grouped per axis. No member here validates names or array lengths, or checks that a count
' matches its arrays.
Option Explicit On
Imports System.Runtime.CompilerServices
''' <summary>
''' This class follows the same pass-through pattern. The unqualified cCoordSys resolves to
''' BelvoTec.cCoordSys inside this namespace.
''' </summary>
Friend Class wCoordSys
	Inherits cWrapper(Of cCoordSys)
	Implements BelvoTec.cCoordSys
	Private Function cCoordSys_ChangeName(Name As String, newName As String) As Integer Implements cCoordSys.ChangeName
		Return ObjInner.ChangeName(Name, newName)
	End Function
	Private Function cCoordSys_Count() As Integer Implements cCoordSys.Count
		Return ObjInner.Count()
	End Function
	Private Function cCoordSys_Delete(Name As String) As Integer Implements cCoordSys.Delete
		Return ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' Position comes back as X, Y and Z, and rotation as RZ, RY and RX. SetCoordSys below uses the
	''' same order, so the same six variables can be read here and passed straight back to it.
	''' </summary>
	Private Function cCoordSys_GetCoordSys(Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef RZ As Double, ByRef RY As Double, ByRef RX As Double) As Integer Implements cCoordSys.GetCoordSys
		Return ObjInner.GetCoordSys(Name, X, Y, Z, RZ, RY, RX)
	End Function
	Private Function cCoordSys_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cCoordSys.GetNameList
		Return ObjInner.GetNameList(NumberNames, MyName)
	End Function
	''' <summary>
	''' Value is ByRef, so the inner call may hand back a new array rather than filling the caller's
	''' one.
	''' </summary>
	Private Function cCoordSys_GetTransformationMatrix(Name As String, ByRef Value() As Double) As Integer Implements cCoordSys.GetTransformationMatrix
		Return ObjInner.GetTransformationMatrix(Name, Value)
	End Function
	Private Function cCoordSys_SetCoordSys(Name As String, X As Double, Y As Double, Z As Double, RZ As Double, RY As Double, RX As Double) As Integer Implements cCoordSys.SetCoordSys
		Return ObjInner.SetCoordSys(Name, X, Y, Z, RZ, RY, RX)
	End Function
	''' <summary>
	''' Twenty-eight arguments are forwarded strictly in their declared order. Many of them share a
	''' type, so swapping two same-typed arrays, such as the X and Y arrays, would still compile but
	''' silently return data for the wrong axis. Keep this call in step with the parameter list when
	''' editing either one.
	''' </summary>
	Private Function cCoordSys_GetCoordSys_2(name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumXLines As Integer, ByRef NumYLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDX() As String, ByRef GridLineIDY() As String, ByRef GridLineIDZ() As String, ByRef CoordinateX() As Double, ByRef CoordinateY() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeX() As String, ByRef LineTypeY() As String, ByRef LineTypeZ() As String, ByRef VisibleX() As Boolean, ByRef VisibleY() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocX() As String, ByRef BubbleLocY() As String, ByRef BubbleLocZ() As String, ByRef ColorX() As Integer, ByRef ColorY() As Integer, ByRef ColorZ() As Integer) As Integer Implements cCoordSys.GetCoordSys_2
		Return ObjInner.GetCoordSys_2(name, x, y, z, rz, RY, RX, NumXLines, NumYLines, NumZLines, GridLineIDX, GridLineIDY, GridLineIDZ, CoordinateX, CoordinateY, CoordinateZ, LineTypeX, LineTypeY, LineTypeZ, VisibleX, VisibleY, VisibleZ, BubbleLocX, BubbleLocY, BubbleLocZ, ColorX, ColorY, ColorZ)
	End Function
	''' <summary>
	''' This has the same shape as GetCoordSys_2, with R and T in place of X and Y. The six
	''' placement values still come first and the three counts follow them, so the same ordering
	''' caution applies.
	''' </summary>
	Private Function cCoordSys_GetCoordSysCylindrical(name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumRLines As Integer, ByRef NumTLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDR() As String, ByRef GridLineIDT() As String, ByRef GridLineIDZ() As String, ByRef CoordinateR() As Double, ByRef CoordinateT() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeR() As String, ByRef LineTypeT() As String, ByRef LineTypeZ() As String, ByRef VisibleR() As Boolean, ByRef VisibleT() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocR() As String, ByRef BubbleLocT() As String, ByRef BubbleLocZ() As String, ByRef ColorR() As Integer, ByRef ColorT() As Integer, ByRef ColorZ() As Integer) As Integer Implements cCoordSys.GetCoordSysCylindrical
		Return ObjInner.GetCoordSysCylindrical(name, x, y, z, rz, RY, RX, NumRLines, NumTLines, NumZLines, GridLineIDR, GridLineIDT, GridLineIDZ, CoordinateR, CoordinateT, CoordinateZ, LineTypeR, LineTypeT, LineTypeZ, VisibleR, VisibleT, VisibleZ, BubbleLocR, BubbleLocT, BubbleLocZ, ColorR, ColorT, ColorZ)
	End Function
	''' <summary>
	''' The type is returned as a string through GridSysType, not as an enum.
	''' </summary>
	Private Function cCoordSys_GetCoordSysType(Name As String, ByRef GridSysType As String) As Integer Implements cCoordSys.GetCoordSysType
		Return ObjInner.GetCoordSysType(Name, GridSysType)
	End Function
	''' <summary>
	''' The inner object and version go to the base constructor unchanged.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version) 
	End Sub
End Class
