' Declares the COM-visible contract for named coordinate systems. Each system is placed by an
' origin X, Y, Z and three angles RZ, RY, RX. It can also be read back as a transformation matrix,
' or together with its grid lines in Cartesian or cylindrical form. Every member returns an
' Integer.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

<Guid("41c1ea00-2477-429a-9303-379b62cc90bf")> _
Public Interface cCoordSys

	<DispId(1)> _
	Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer

	<DispId(2)> _
	Function Count() As Integer

	<DispId(3)> _
	Function Delete(ByVal Name As String) As Integer

	''' <summary>
	''' Both GetCoordSys and SetCoordSys list the angles as RZ, RY, RX, so positional callers must
	''' keep that order rather than RX, RY, RZ.
	''' </summary>
	<DispId(4)> _
	Function GetCoordSys(ByVal Name As String, ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef RZ As Double, ByRef RY As Double, ByRef RX As Double) As Integer

	<DispId(5)> _
	Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer

	''' <summary>
	''' Value is a one-dimensional Double array, so the matrix entries are reached by a single index
	''' rather than row and column.
	''' </summary>
	<DispId(6)> _
	Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double) As Integer

	<DispId(7)> _
	Function SetCoordSys(ByVal Name As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal RZ As Double, ByVal RY As Double, ByVal RX As Double) As Integer
	''' <summary>
	''' Each of X, Y and Z gets a count plus six arrays: ID, coordinate, line type, visibility,
	''' bubble location and color. That makes 3 counts and 18 arrays after the origin and angles.
	''' </summary>
	<DispId(8)>
	Function GetCoordSys_2(ByVal name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumXLines As Integer, ByRef NumYLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDX() As String, ByRef GridLineIDY() As String, ByRef GridLineIDZ() As String, ByRef CoordinateX() As Double, ByRef CoordinateY() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeX() As String, ByRef LineTypeY() As String, ByRef LineTypeZ() As String, ByRef VisibleX() As Boolean, ByRef VisibleY() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocX() As String, ByRef BubbleLocY() As String, ByRef BubbleLocZ() As String, ByRef ColorX() As Integer, ByRef ColorY() As Integer, ByRef ColorZ() As Integer) As Integer
	''' <summary>
	''' Same layout as GetCoordSys_2, with the X and Y families renamed R and T and the Z family
	''' kept.
	''' </summary>
	<DispId(9)>
	Function GetCoordSysCylindrical(ByVal name As String, ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef rz As Double, ByRef RY As Double, ByRef RX As Double, ByRef NumRLines As Integer, ByRef NumTLines As Integer, ByRef NumZLines As Integer, ByRef GridLineIDR() As String, ByRef GridLineIDT() As String, ByRef GridLineIDZ() As String, ByRef CoordinateR() As Double, ByRef CoordinateT() As Double, ByRef CoordinateZ() As Double, ByRef LineTypeR() As String, ByRef LineTypeT() As String, ByRef LineTypeZ() As String, ByRef VisibleR() As Boolean, ByRef VisibleT() As Boolean, ByRef VisibleZ() As Boolean, ByRef BubbleLocR() As String, ByRef BubbleLocT() As String, ByRef BubbleLocZ() As String, ByRef ColorR() As Integer, ByRef ColorT() As Integer, ByRef ColorZ() As Integer) As Integer
	''' <summary>
	''' Reports the grid system kind as a String rather than as an enum value.
	''' </summary>
	<DispId(10)>
	Function GetCoordSysType(ByVal Name As String, ByRef GridSysType As String) As Integer
End Interface
