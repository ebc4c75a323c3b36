' Declares the COM interface for adding, reading and deleting the individual shapes inside a
' section built from shapes, reached through cPropFrame.SDShape. Every member takes the section
' Name first and a ShapeName second. Get forms then return the shape's values through ByRef
' parameters, while Set forms take them by value. Every Set form takes ShapeName ByRef, so the
' call can write a value back into the caller's variable. Get forms and Delete take ShapeName by
' value. Solid, steel-profile, reference and reinforcement shapes each have their own pair, and
' every function returns an Integer.
Option Strict Off
Option Explicit On
''' <summary>
''' This identifier is separate from cPropFrame's and is how COM clients recognise the object
''' returned by SDShape.
''' </summary>
<System.Runtime.InteropServices.Guid("5740537d-3122-4565-bfed-bcb3f06d4f68")> _
Public Interface cPropFrameSDShape
	
	
	'=================================
	' All the frame section property functions
	'=================================
	
	'=================================
	' Section Designer Functions
	'=================================
		<System.Runtime.InteropServices.DispId(1)> Function Delete(  Name As String,  ShapeName As String,  Optional All As Boolean = False ) As Integer
		''' <summary>
		''' Shape getters return MatProp and PropName, then Color, XCenter and YCenter, then the
		''' dimensions, with Rotation last. GetChannel and GetTee return exactly the same list.
		''' </summary>
		<System.Runtime.InteropServices.DispId(2)> Function GetAngle(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer
		<System.Runtime.InteropServices.DispId(3)> Function GetChannel(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer
		''' <summary>
		''' Returns W where GetAngle returns Bf, and Dis before Rotation. It has no Tfb, although
		''' SetDblAngle accepts one.
		''' </summary>
		<System.Runtime.InteropServices.DispId(4)> Function GetDblAngle(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Rotation As Double) As Integer
		''' <summary>
		''' Adds Bfb and Tfb after Tw, in the same order SetISection takes them.
		''' </summary>
		<System.Runtime.InteropServices.DispId(5)> Function GetISection(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Bfb As Double, ByRef Tfb As Double, ByRef Rotation As Double) As Integer
		''' <summary>
		''' No Rotation is returned for a pipe, and SetPipe takes none.
		''' </summary>
		<System.Runtime.InteropServices.DispId(6)> Function GetPipe(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef Thickness As Double) As Integer
		''' <summary>
		''' A plate has no PropName, and Thickness comes before W here and in SetPlate.
		''' </summary>
		<System.Runtime.InteropServices.DispId(7)> Function GetPlate(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Thickness As Double, ByRef W As Double, ByRef Rotation As Double) As Integer
    ''' <summary>
    ''' Points come back as NumberPoints with X, Y and Radius arrays holding one entry per point.
    ''' Dispatch IDs 44 and 45 for this pair lie outside the run 1 to 41 used by the other members,
    ''' so the ID, not the declaration order, decides which member is called.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(44)> Function GetPolygon(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double, ByRef Color As Integer, ByRef Reinf As Boolean, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Reference shapes carry no material, color or rebar, only position and size.
		''' </summary>
		<System.Runtime.InteropServices.DispId(8)> Function GetRefCircle(  Name As String,  ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double) As Integer
		<System.Runtime.InteropServices.DispId(9)> Function GetRefLine(  Name As String,  ShapeName As String, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer
		''' <summary>
		''' NumBars is an Integer count and Rotation a Double. SetReinfCircle requires every value
		''' except MatRebar.
		''' </summary>
		<System.Runtime.InteropServices.DispId(10)> Function GetReinfCircle(  Name As String,  ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef NumBars As Integer, ByRef Rotation As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Returns every corner as NumberItems with PointNum and RebarSize arrays. SetReinfCorner
		''' instead takes one PointNum and one RebarSize plus an optional All flag, so changing
		''' several specific corners takes one call per PointNum.
		''' </summary>
		<System.Runtime.InteropServices.DispId(11)> Function GetReinfCorner(  Name As String,  ShapeName As String, ByRef NumberItems As Integer, ByRef PointNum() As Integer, ByRef RebarSize() As String) As Integer
		''' <summary>
		''' Same pattern as corners, with Spacing and Cover arrays aligned by index to EdgeNum.
		''' SetReinfEdge takes a single edge's values plus the All flag.
		''' </summary>
		<System.Runtime.InteropServices.DispId(12)> Function GetReinfEdge(  Name As String,  ShapeName As String, ByRef NumberItems As Integer, ByRef EdgeNum() As Integer, ByRef RebarSize() As String, ByRef Spacing() As Double, ByRef Cover() As Double) As Integer
		''' <summary>
		''' EndBars is a Boolean, and SetReinfLine defaults it to False.
		''' </summary>
		<System.Runtime.InteropServices.DispId(13)> Function GetReinfLine(  Name As String,  ShapeName As String, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double, ByRef Spacing As Double, ByRef RebarSize As String, ByRef EndBars As Boolean, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Carries no RebarSize, unlike the other reinforcement shapes.
		''' </summary>
		<System.Runtime.InteropServices.DispId(14)> Function GetReinfRectangular(  Name As String,  ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Rotation As Double, ByRef MatRebar As String) As Integer
		<System.Runtime.InteropServices.DispId(15)> Function GetReinfSingle(  Name As String,  ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Reinf, NumberBars, Rotation, Cover, RebarSize and MatRebar come back with the circle's
		''' geometry. SetSolidCircle makes all six optional, with defaults False, 8, 0, 2 and two
		''' empty strings.
		''' </summary>
		<System.Runtime.InteropServices.DispId(16)> Function GetSolidCircle(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef Reinf As Boolean, ByRef NumberBars As Integer, ByRef Rotation As Double, ByRef Cover As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Reinf and MatRebar are returned, but no bar count or size.
		''' </summary>
		<System.Runtime.InteropServices.DispId(17)> Function GetSolidRect(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Rotation As Double, ByRef Reinf As Boolean, ByRef MatRebar As String) As Integer
		''' <summary>
		''' Sector and segment share one signature: Angle, Rotation and Radius in that order, with
		''' no SSOverwrite.
		''' </summary>
		<System.Runtime.InteropServices.DispId(18)> Function GetSolidSector(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Angle As Double, ByRef Rotation As Double, ByRef Radius As Double) As Integer
		<System.Runtime.InteropServices.DispId(19)> Function GetSolidSegment(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Angle As Double, ByRef Rotation As Double, ByRef Radius As Double) As Integer
		<System.Runtime.InteropServices.DispId(20)> Function GetTee(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer
		''' <summary>
		''' A tube returns W where GetISection, GetAngle, GetChannel and GetTee return Bf.
		''' </summary>
		<System.Runtime.InteropServices.DispId(21)> Function GetTube(  Name As String,  ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer
		''' <summary>
		''' Omitted dimensions take H 24, Bf 24, Tf 2.4 and Tw 2.4. For example, SetAngle(sec, shp,
		''' mat, prop, 0, 0, 0) gives a shape with those four values and Color -1. These defaults
		''' are compiled into each early-bound call.
		''' </summary>
		<System.Runtime.InteropServices.DispId(22)> Function SetAngle(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional Bf As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4) As Integer
		<System.Runtime.InteropServices.DispId(23)> Function SetChannel(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional Bf As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4) As Integer
		''' <summary>
		''' The defaults add Dis 1.2 and Tfb 2.4 to the angle defaults, with W in place of Bf.
		''' </summary>
		<System.Runtime.InteropServices.DispId(24)> Function SetDblAngle(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional W As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4,Optional Dis As Double = 1.2,Optional Tfb As Double = 2.4) As Integer
		''' <summary>
		''' Bfb and Tfb default to the same 24 and 2.4 as Bf and Tf, so omitting all four gives
		''' equal values for both sets.
		''' </summary>
		<System.Runtime.InteropServices.DispId(25)> Function SetISection(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional Bf As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4,Optional Bfb As Double = 24,Optional Tfb As Double = 2.4) As Integer
		''' <summary>
		''' Takes no Rotation, and Diameter and Thickness default to 24 and 2.4.
		''' </summary>
		<System.Runtime.InteropServices.DispId(26)> Function SetPipe(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double, Optional Color As Integer = -1, Optional Diameter As Double = 24,Optional Thickness As Double = 2.4) As Integer
		''' <summary>
		''' Thickness defaults to 2.4 and W to 24.
		''' </summary>
		<System.Runtime.InteropServices.DispId(27)> Function SetPlate(  Name As String, ByRef ShapeName As String,  MatProp As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional Thickness As Double = 2.4, Optional W As Double = 24) As Integer
    ''' <summary>
    ''' NumberPoints is passed by value, and X, Y and Radius are ByRef arrays. They hold one entry
    ''' per point, in the same index order GetPolygon returns.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(45)> Function SetPolygon(Name As String, ByRef ShapeName As String, MatProp As String, SSOverwrite As String, NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double, Optional Color As Integer = -1, Optional Reinf As Boolean = False, Optional MatRebar As String = "") As Integer
		<System.Runtime.InteropServices.DispId(28)> Function SetRefCircle(  Name As String, ByRef ShapeName As String,  XCenter As Double,  YCenter As Double,  Diameter As Double) As Integer
		<System.Runtime.InteropServices.DispId(29)> Function SetRefLine(  Name As String, ByRef ShapeName As String,  X1 As Double,  Y1 As Double,  X2 As Double,  Y2 As Double) As Integer
		<System.Runtime.InteropServices.DispId(30)> Function SetReinfCircle(  Name As String, ByRef ShapeName As String,  XCenter As Double,  YCenter As Double,  Diameter As Double,  NumBars As Integer,  Rotation As Double,  RebarSize As String, Optional MatRebar As String = "") As Integer
		<System.Runtime.InteropServices.DispId(31)> Function SetReinfCorner(  Name As String, ByRef ShapeName As String,  PointNum As Integer,  RebarSize As String, Optional All As Boolean = False) As Integer
		<System.Runtime.InteropServices.DispId(32)> Function SetReinfEdge(  Name As String, ByRef ShapeName As String,  EdgeNum As Integer,  RebarSize As String,  Spacing As Double,  Cover As Double, Optional All As Boolean = False) As Integer
		''' <summary>
		''' EndBars defaults to False and MatRebar to an empty string. All coordinates, Spacing and
		''' RebarSize are required.
		''' </summary>
		<System.Runtime.InteropServices.DispId(33)> Function SetReinfLine(  Name As String, ByRef ShapeName As String,  X1 As Double,  Y1 As Double,  X2 As Double,  Y2 As Double,  Spacing As Double,  RebarSize As String, Optional EndBars As Boolean = False, Optional MatRebar As String = "") As Integer
		<System.Runtime.InteropServices.DispId(34)> Function SetReinfRectangular(  Name As String, ByRef ShapeName As String,  XCenter As Double,  YCenter As Double,  H As Double,  W As Double,  Rotation As Double, Optional MatRebar As String = "") As Integer
		''' <summary>
		''' Only the position is required; RebarSize and MatRebar may both be omitted.
		''' </summary>
		<System.Runtime.InteropServices.DispId(35)> Function SetReinfSingle(  Name As String, ByRef ShapeName As String,  XCenter As Double,  YCenter As Double, Optional RebarSize As String = "", Optional MatRebar As String = "") As Integer
		<System.Runtime.InteropServices.DispId(36)> Function SetSolidCircle(  Name As String, ByRef ShapeName As String,  MatProp As String,  SSOverwrite As String,  XCenter As Double,  YCenter As Double,  Diameter As Double, Optional Color As Integer = -1, Optional Reinf As Boolean = False, Optional NumberBars As Integer = 8, Optional Rotation As Double = 0, Optional Cover As Double = 2, Optional RebarSize As String = "", Optional MatRebar As String = "") As Integer
		''' <summary>
		''' Rotation is required here, unlike SetSolidCircle where it is optional.
		''' </summary>
		<System.Runtime.InteropServices.DispId(37)> Function SetSolidRect(  Name As String, ByRef ShapeName As String,  MatProp As String,  SSOverwrite As String,  XCenter As Double,  YCenter As Double,  H As Double,  W As Double,  Rotation As Double, Optional Color As Integer = -1, Optional Reinf As Boolean = False, Optional MatRebar As String = "") As Integer
		''' <summary>
		''' Color is the only optional argument, and SetSolidSegment has the same form.
		''' </summary>
		<System.Runtime.InteropServices.DispId(38)> Function SetSolidSector(  Name As String, ByRef ShapeName As String,  MatProp As String,  XCenter As Double,  YCenter As Double,  Angle As Double,  Rotation As Double,  Radius As Double, Optional Color As Integer = -1) As Integer
		<System.Runtime.InteropServices.DispId(39)> Function SetSolidSegment(  Name As String, ByRef ShapeName As String,  MatProp As String,  XCenter As Double,  YCenter As Double,  Angle As Double,  Rotation As Double,  Radius As Double, Optional Color As Integer = -1) As Integer
		<System.Runtime.InteropServices.DispId(40)> Function SetTee(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional Bf As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4) As Integer
		''' <summary>
		''' SetTube uses W where SetTee uses Bf. Both default to 24, with Tf and Tw at 2.4.
		''' </summary>
		<System.Runtime.InteropServices.DispId(41)> Function SetTube(  Name As String, ByRef ShapeName As String,  MatProp As String,  PropName As String,  XCenter As Double,  YCenter As Double,  Rotation As Double, Optional Color As Integer = -1, Optional H As Double = 24, Optional W As Double = 24,Optional Tf As Double = 2.4,Optional Tw As Double = 2.4) As Integer
	
End Interface
