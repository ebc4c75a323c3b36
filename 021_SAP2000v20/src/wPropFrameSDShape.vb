' Adapts an inner object to the cPropFrameSDShape interface by forwarding every interface call,
' with the same arguments in the same order, to ObjInner from the cWrapper base. Each Get method
' passes its ByRef slots straight through, so whatever the inner call writes lands in the caller's
' own variables. Each Set method does the same for its ByRef ShapeName and, in SetPolygon, for the
' coordinate arrays. The class declares no fields and adds no checks, and it returns the inner
' Integer untouched. Validation and any needed order among Set, Get and Delete calls therefore
' belong entirely to the inner object. Option Strict On makes every ObjInner call bind at compile
' time, so its declared type must expose a matching member for each method here.
Option Strict On

''' <summary>
''' Inheriting cWrapper(Of cPropFrameSDShape) and also implementing cPropFrameSDShape lets an
''' instance stand wherever the interface is expected while delegating to the inner object. Every
''' interface method is Private, so it is reachable only through a cPropFrameSDShape reference,
''' never through a wPropFrameSDShape variable.
''' </summary>
Friend Class wPropFrameSDShape
	Inherits cWrapper(Of cPropFrameSDShape)
	Implements cPropFrameSDShape

	''' <summary>
	''' Arguments are matched by position, and most of them are Double, so swapping two of them in
	''' the forwarded call would still compile and silently exchange values. This list differs from
	''' GetAngle, GetTee and GetChannel only by the extra Bfb and Tfb slots, which sit between Tw
	''' and Rotation.
	''' </summary>
	Private Function GetISection(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Bfb As Double, ByRef Tfb As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetISection
		Return ObjInner.GetISection(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, Bf, Tf, Tw, Bfb, Tfb, Rotation)
	End Function

	''' <summary>
	''' Uses the same ByRef layout as GetTee and GetChannel: MatProp, PropName, Color, then XCenter,
	''' YCenter, H, Bf, Tf, Tw and Rotation. Every slot is written back to the caller through ByRef.
	''' </summary>
	Private Function GetAngle(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetAngle
		Return ObjInner.GetAngle(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, Bf, Tf, Tw, Rotation)
	End Function

	''' <summary>
	''' NumBars is the only Integer among the geometry outputs. RebarSize and MatRebar come after
	''' Rotation, which is the reverse of where the material string sits in the shape getters.
	''' </summary>
	Private Function GetReinfCircle(ByVal Name As String, ByVal ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef NumBars As Integer, ByRef Rotation As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetReinfCircle
		Return ObjInner.GetReinfCircle(Name, ShapeName, XCenter, YCenter, Diameter, NumBars, Rotation, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' PointNum and RebarSize are passed ByRef as arrays, so the inner call can replace the array
	''' references themselves, and the caller sees the new arrays along with NumberItems. Nothing
	''' here checks that NumberItems agrees with the array lengths.
	''' </summary>
	Private Function GetReinfCorner(ByVal Name As String, ByVal ShapeName As String, ByRef NumberItems As Integer, ByRef PointNum() As Integer, ByRef RebarSize() As String) As Integer Implements cPropFrameSDShape.GetReinfCorner
		Return ObjInner.GetReinfCorner(Name, ShapeName, NumberItems, PointNum, RebarSize)
	End Function

	''' <summary>
	''' Forwards four parallel ByRef arrays (EdgeNum, RebarSize, Spacing and Cover) plus
	''' NumberItems, unchanged. The caller receives whatever arrays the inner call assigns.
	''' </summary>
	Private Function GetReinfEdge(ByVal Name As String, ByVal ShapeName As String, ByRef NumberItems As Integer, ByRef EdgeNum() As Integer, ByRef RebarSize() As String, ByRef Spacing() As Double, ByRef Cover() As Double) As Integer Implements cPropFrameSDShape.GetReinfEdge
		Return ObjInner.GetReinfEdge(Name, ShapeName, NumberItems, EdgeNum, RebarSize, Spacing, Cover)
	End Function

	''' <summary>
	''' EndBars comes back as a Boolean between RebarSize and MatRebar. The two end points X1, Y1
	''' and X2, Y2 are positional Doubles and must keep this order.
	''' </summary>
	Private Function GetReinfLine(ByVal Name As String, ByVal ShapeName As String, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double, ByRef Spacing As Double, ByRef RebarSize As String, ByRef EndBars As Boolean, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetReinfLine
		Return ObjInner.GetReinfLine(Name, ShapeName, X1, Y1, X2, Y2, Spacing, RebarSize, EndBars, MatRebar)
	End Function

	''' <summary>
	''' Unlike the circle and line variants, this one returns no RebarSize, only the rectangle's
	''' centre, H, W, Rotation and MatRebar.
	''' </summary>
	Private Function GetReinfRectangular(ByVal Name As String, ByVal ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Rotation As Double, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetReinfRectangular
		Return ObjInner.GetReinfRectangular(Name, ShapeName, XCenter, YCenter, H, W, Rotation, MatRebar)
	End Function

	''' <summary>
	''' This is the smallest reinforcement getter: a centre point plus two strings, all ByRef.
	''' </summary>
	Private Function GetReinfSingle(ByVal Name As String, ByVal ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetReinfSingle
		Return ObjInner.GetReinfSingle(Name, ShapeName, XCenter, YCenter, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' SSOverwrite takes the slot that PropName holds in the steel-shape getters. Reinf,
	''' NumberBars, Rotation, Cover, RebarSize and MatRebar follow Diameter in exactly the order
	''' that SetSolidCircle accepts them.
	''' </summary>
	Private Function GetSolidCircle(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef Reinf As Boolean, ByRef NumberBars As Integer, ByRef Rotation As Double, ByRef Cover As Double, ByRef RebarSize As String, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetSolidCircle
		Return ObjInner.GetSolidCircle(Name, ShapeName, MatProp, SSOverwrite, Color, XCenter, YCenter, Diameter, Reinf, NumberBars, Rotation, Cover, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' Color sits before the coordinates here, but SetSolidRect takes it after Rotation as an
	''' optional argument. Code that reads with Get and writes back with Set must therefore reorder
	''' the arguments.
	''' </summary>
	Private Function GetSolidRect(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Rotation As Double, ByRef Reinf As Boolean, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetSolidRect
		Return ObjInner.GetSolidRect(Name, ShapeName, MatProp, SSOverwrite, Color, XCenter, YCenter, H, W, Rotation, Reinf, MatRebar)
	End Function

	''' <summary>
	''' Has the same parameter list as GetAngle and GetChannel. Only the inner member name differs.
	''' </summary>
	Private Function GetTee(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetTee
		Return ObjInner.GetTee(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, Bf, Tf, Tw, Rotation)
	End Function

	''' <summary>
	''' Passes All through as given. When All is omitted it defaults to False, and the resulting
	''' behaviour for Name and ShapeName is decided by the inner Delete.
	''' </summary>
	Private Function Delete(ByVal Name As String, ByVal ShapeName As String, Optional ByVal All As Boolean = False) As Integer Implements cPropFrameSDShape.Delete
		Return ObjInner.Delete(Name, ShapeName, All)
	End Function

	''' <summary>
	''' Has the same ByRef layout as GetAngle and GetTee, forwarded one to one.
	''' </summary>
	Private Function GetChannel(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef Bf As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetChannel
		Return ObjInner.GetChannel(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, Bf, Tf, Tw, Rotation)
	End Function

	''' <summary>
	''' Uses W where the other steel getters use Bf, and adds Dis before Rotation. Unlike
	''' SetDblAngle, it has no Tfb parameter.
	''' </summary>
	Private Function GetDblAngle(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Dis As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetDblAngle
		Return ObjInner.GetDblAngle(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, W, Tf, Tw, Dis, Rotation)
	End Function

	''' <summary>
	''' Has no Rotation slot. Diameter and Thickness are the last two ByRef Doubles and must not be
	''' swapped.
	''' </summary>
	Private Function GetPipe(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double, ByRef Thickness As Double) As Integer Implements cPropFrameSDShape.GetPipe
		Return ObjInner.GetPipe(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, Diameter, Thickness)
	End Function

	''' <summary>
	''' Has no PropName slot. Thickness comes before W, and both are Doubles, so their order is not
	''' caught by the compiler.
	''' </summary>
	Private Function GetPlate(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Thickness As Double, ByRef W As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetPlate
		Return ObjInner.GetPlate(Name, ShapeName, MatProp, Color, XCenter, YCenter, Thickness, W, Rotation)
	End Function

	''' <summary>
	''' NumberPoints and the X, Y and Radius arrays are all ByRef, so both the count and the array
	''' references can be replaced by the inner call. Color, Reinf and MatRebar follow the arrays,
	''' not the material strings.
	''' </summary>
	Private Function GetPolygon(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef SSOverwrite As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double, ByRef Color As Integer, ByRef Reinf As Boolean, ByRef MatRebar As String) As Integer Implements cPropFrameSDShape.GetPolygon
		Return ObjInner.GetPolygon(Name, ShapeName, MatProp, SSOverwrite, NumberPoints, X, Y, Radius, Color, Reinf, MatRebar)
	End Function

	''' <summary>
	''' Returns only a centre and a Diameter, with no material or colour.
	''' </summary>
	Private Function GetRefCircle(ByVal Name As String, ByVal ShapeName As String, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Diameter As Double) As Integer Implements cPropFrameSDShape.GetRefCircle
		Return ObjInner.GetRefCircle(Name, ShapeName, XCenter, YCenter, Diameter)
	End Function

	''' <summary>
	''' Returns only the two end points, in the order X1, Y1, X2, Y2.
	''' </summary>
	Private Function GetRefLine(ByVal Name As String, ByVal ShapeName As String, ByRef X1 As Double, ByRef Y1 As Double, ByRef X2 As Double, ByRef Y2 As Double) As Integer Implements cPropFrameSDShape.GetRefLine
		Return ObjInner.GetRefLine(Name, ShapeName, X1, Y1, X2, Y2)
	End Function

	''' <summary>
	''' Angle, Rotation and Radius are three adjacent Doubles, so their order here must match the
	''' inner member exactly.
	''' </summary>
	Private Function GetSolidSector(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Angle As Double, ByRef Rotation As Double, ByRef Radius As Double) As Integer Implements cPropFrameSDShape.GetSolidSector
		Return ObjInner.GetSolidSector(Name, ShapeName, MatProp, Color, XCenter, YCenter, Angle, Rotation, Radius)
	End Function

	''' <summary>
	''' Has the same parameter list and order as GetSolidSector, forwarded unchanged.
	''' </summary>
	Private Function GetSolidSegment(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef Angle As Double, ByRef Rotation As Double, ByRef Radius As Double) As Integer Implements cPropFrameSDShape.GetSolidSegment
		Return ObjInner.GetSolidSegment(Name, ShapeName, MatProp, Color, XCenter, YCenter, Angle, Rotation, Radius)
	End Function

	''' <summary>
	''' Uses H and W with Tf and Tw, in the same order that SetTube takes them.
	''' </summary>
	Private Function GetTube(ByVal Name As String, ByVal ShapeName As String, ByRef MatProp As String, ByRef PropName As String, ByRef Color As Integer, ByRef XCenter As Double, ByRef YCenter As Double, ByRef H As Double, ByRef W As Double, ByRef Tf As Double, ByRef Tw As Double, ByRef Rotation As Double) As Integer Implements cPropFrameSDShape.GetTube
		Return ObjInner.GetTube(Name, ShapeName, MatProp, PropName, Color, XCenter, YCenter, H, W, Tf, Tw, Rotation)
	End Function

	''' <summary>
	''' Name is ByVal, but ShapeName is ByRef, so any value the inner call writes to it reaches the
	''' caller. When a call through the interface omits trailing arguments, the defaults come from
	''' the declaration the caller compiles against. By this signature, a call with only the seven
	''' required arguments would send Color -1, H 24, Bf 24, Tf 2.4 and Tw 2.4.
	''' </summary>
	Private Function SetAngle(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal Bf As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4) As Integer Implements cPropFrameSDShape.SetAngle
		Return ObjInner.SetAngle(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, Bf, Tf, Tw)
	End Function

	''' <summary>
	''' Has the same required and optional arguments as SetAngle, including the ByRef ShapeName.
	''' </summary>
	Private Function SetChannel(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal Bf As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4) As Integer Implements cPropFrameSDShape.SetChannel
		Return ObjInner.SetChannel(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, Bf, Tf, Tw)
	End Function

	''' <summary>
	''' Adds Dis (default 1.2) and Tfb (default 2.4) after Tw. GetDblAngle has no Tfb slot to read
	''' back.
	''' </summary>
	Private Function SetDblAngle(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal W As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4, Optional ByVal Dis As Double = 1.2, Optional ByVal Tfb As Double = 2.4) As Integer Implements cPropFrameSDShape.SetDblAngle
		Return ObjInner.SetDblAngle(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, W, Tf, Tw, Dis, Tfb)
	End Function

	''' <summary>
	''' Bfb and Tfb extend the SetAngle list. Their declared defaults, 24 and 2.4, repeat Bf and Tf,
	''' so omitting both gives equal top and bottom values by this signature.
	''' </summary>
	Private Function SetISection(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal Bf As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4, Optional ByVal Bfb As Double = 24, Optional ByVal Tfb As Double = 2.4) As Integer Implements cPropFrameSDShape.SetISection
		Return ObjInner.SetISection(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, Bf, Tf, Tw, Bfb, Tfb)
	End Function

	''' <summary>
	''' Has no Rotation argument, so the optional Color comes right after YCenter, followed by
	''' Diameter (24) and Thickness (2.4).
	''' </summary>
	Private Function SetPipe(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, Optional ByVal Color As Integer = -1, Optional ByVal Diameter As Double = 24, Optional ByVal Thickness As Double = 2.4) As Integer Implements cPropFrameSDShape.SetPipe
		Return ObjInner.SetPipe(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Color, Diameter, Thickness)
	End Function

	''' <summary>
	''' Has no PropName. The optional Thickness (2.4) comes before W (24), the reverse of their
	''' default sizes in the steel setters, and both are Doubles.
	''' </summary>
	Private Function SetPlate(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal Thickness As Double = 2.4, Optional ByVal W As Double = 24) As Integer Implements cPropFrameSDShape.SetPlate
		Return ObjInner.SetPlate(Name, ShapeName, MatProp, XCenter, YCenter, Rotation, Color, Thickness, W)
	End Function

	''' <summary>
	''' NumberPoints is ByVal, but X, Y and Radius are ByRef arrays, so the inner call can replace
	''' them and the caller would see the new references.
	''' </summary>
	Private Function SetPolygon(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal SSOverwrite As String, ByVal NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Radius() As Double, Optional ByVal Color As Integer = -1, Optional ByVal Reinf As Boolean = False, Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetPolygon
		Return ObjInner.SetPolygon(Name, ShapeName, MatProp, SSOverwrite, NumberPoints, X, Y, Radius, Color, Reinf, MatRebar)
	End Function

	''' <summary>
	''' Every argument is required, and only ShapeName can come back changed.
	''' </summary>
	Private Function SetRefCircle(ByVal Name As String, ByRef ShapeName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Diameter As Double) As Integer Implements cPropFrameSDShape.SetRefCircle
		Return ObjInner.SetRefCircle(Name, ShapeName, XCenter, YCenter, Diameter)
	End Function

	''' <summary>
	''' The end points are required and positional. ShapeName is the only ByRef argument.
	''' </summary>
	Private Function SetRefLine(ByVal Name As String, ByRef ShapeName As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Integer Implements cPropFrameSDShape.SetRefLine
		Return ObjInner.SetRefLine(Name, ShapeName, X1, Y1, X2, Y2)
	End Function

	''' <summary>
	''' MatRebar is the only optional argument. Diameter, NumBars, Rotation and RebarSize must all
	''' be supplied.
	''' </summary>
	Private Function SetReinfCircle(ByVal Name As String, ByRef ShapeName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Diameter As Double, ByVal NumBars As Integer, ByVal Rotation As Double, ByVal RebarSize As String, Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetReinfCircle
		Return ObjInner.SetReinfCircle(Name, ShapeName, XCenter, YCenter, Diameter, NumBars, Rotation, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' Takes a single PointNum and RebarSize, whereas GetReinfCorner returns arrays. All defaults
	''' to False and is passed through as given.
	''' </summary>
	Private Function SetReinfCorner(ByVal Name As String, ByRef ShapeName As String, ByVal PointNum As Integer, ByVal RebarSize As String, Optional ByVal All As Boolean = False) As Integer Implements cPropFrameSDShape.SetReinfCorner
		Return ObjInner.SetReinfCorner(Name, ShapeName, PointNum, RebarSize, All)
	End Function

	''' <summary>
	''' Takes one EdgeNum with its Spacing and Cover, against the four arrays of GetReinfEdge. All
	''' is forwarded unchanged.
	''' </summary>
	Private Function SetReinfEdge(ByVal Name As String, ByRef ShapeName As String, ByVal EdgeNum As Integer, ByVal RebarSize As String, ByVal Spacing As Double, ByVal Cover As Double, Optional ByVal All As Boolean = False) As Integer Implements cPropFrameSDShape.SetReinfEdge
		Return ObjInner.SetReinfEdge(Name, ShapeName, EdgeNum, RebarSize, Spacing, Cover, All)
	End Function

	''' <summary>
	''' EndBars defaults to False and MatRebar is optional. Spacing and RebarSize are required,
	''' ahead of both.
	''' </summary>
	Private Function SetReinfLine(ByVal Name As String, ByRef ShapeName As String, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Spacing As Double, ByVal RebarSize As String, Optional ByVal EndBars As Boolean = False, Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetReinfLine
		Return ObjInner.SetReinfLine(Name, ShapeName, X1, Y1, X2, Y2, Spacing, RebarSize, EndBars, MatRebar)
	End Function

	''' <summary>
	''' Has no RebarSize argument, matching GetReinfRectangular. Only MatRebar is optional.
	''' </summary>
	Private Function SetReinfRectangular(ByVal Name As String, ByRef ShapeName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal H As Double, ByVal W As Double, ByVal Rotation As Double, Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetReinfRectangular
		Return ObjInner.SetReinfRectangular(Name, ShapeName, XCenter, YCenter, H, W, Rotation, MatRebar)
	End Function

	''' <summary>
	''' Only the centre point is required. Both strings may be omitted and are forwarded as
	''' received.
	''' </summary>
	Private Function SetReinfSingle(ByVal Name As String, ByRef ShapeName As String, ByVal XCenter As Double, ByVal YCenter As Double, Optional ByVal RebarSize As String = "", Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetReinfSingle
		Return ObjInner.SetReinfSingle(Name, ShapeName, XCenter, YCenter, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' By this signature, omitted optional arguments give Color -1, Reinf False, NumberBars 8,
	''' Rotation 0 and Cover 2. These sit in the same relative order as the GetSolidCircle outputs
	''' after Diameter.
	''' </summary>
	Private Function SetSolidCircle(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal SSOverwrite As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Diameter As Double, Optional ByVal Color As Integer = -1, Optional ByVal Reinf As Boolean = False, Optional ByVal NumberBars As Integer = 8, Optional ByVal Rotation As Double = 0, Optional ByVal Cover As Double = 2, Optional ByVal RebarSize As String = "", Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetSolidCircle
		Return ObjInner.SetSolidCircle(Name, ShapeName, MatProp, SSOverwrite, XCenter, YCenter, Diameter, Color, Reinf, NumberBars, Rotation, Cover, RebarSize, MatRebar)
	End Function

	''' <summary>
	''' Rotation is required here, and Color, Reinf and MatRebar are optional. GetSolidRect returns
	''' Color near the front instead.
	''' </summary>
	Private Function SetSolidRect(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal SSOverwrite As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal H As Double, ByVal W As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal Reinf As Boolean = False, Optional ByVal MatRebar As String = "") As Integer Implements cPropFrameSDShape.SetSolidRect
		Return ObjInner.SetSolidRect(Name, ShapeName, MatProp, SSOverwrite, XCenter, YCenter, H, W, Rotation, Color, Reinf, MatRebar)
	End Function

	''' <summary>
	''' Color is the only optional argument and comes last. Angle, Rotation and Radius are required
	''' adjacent Doubles.
	''' </summary>
	Private Function SetSolidSector(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Angle As Double, ByVal Rotation As Double, ByVal Radius As Double, Optional ByVal Color As Integer = -1) As Integer Implements cPropFrameSDShape.SetSolidSector
		Return ObjInner.SetSolidSector(Name, ShapeName, MatProp, XCenter, YCenter, Angle, Rotation, Radius, Color)
	End Function

	''' <summary>
	''' Has the same argument list as SetSolidSector, forwarded one to one.
	''' </summary>
	Private Function SetSolidSegment(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Angle As Double, ByVal Rotation As Double, ByVal Radius As Double, Optional ByVal Color As Integer = -1) As Integer Implements cPropFrameSDShape.SetSolidSegment
		Return ObjInner.SetSolidSegment(Name, ShapeName, MatProp, XCenter, YCenter, Angle, Rotation, Radius, Color)
	End Function

	''' <summary>
	''' Has the same argument list and defaults as SetAngle and SetChannel.
	''' </summary>
	Private Function SetTee(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal Bf As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4) As Integer Implements cPropFrameSDShape.SetTee
		Return ObjInner.SetTee(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, Bf, Tf, Tw)
	End Function

	''' <summary>
	''' Uses W in place of Bf. Otherwise it has the same defaults and order as SetTee.
	''' </summary>
	Private Function SetTube(ByVal Name As String, ByRef ShapeName As String, ByVal MatProp As String, ByVal PropName As String, ByVal XCenter As Double, ByVal YCenter As Double, ByVal Rotation As Double, Optional ByVal Color As Integer = -1, Optional ByVal H As Double = 24, Optional ByVal W As Double = 24, Optional ByVal Tf As Double = 2.4, Optional ByVal Tw As Double = 2.4) As Integer Implements cPropFrameSDShape.SetTube
		Return ObjInner.SetTube(Name, ShapeName, MatProp, PropName, XCenter, YCenter, Rotation, Color, H, W, Tf, Tw)
	End Function

	''' <summary>
	''' Overload resolution picks this constructor by static type. Under Option Strict On, an
	''' argument declared As Object lands here even if it holds a String at run time.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub

	''' <summary>
	''' A String-typed argument binds here rather than to the Object overload, because String is the
	''' more specific type. The value is handed to the base constructor untouched.
	''' </summary>
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub

End Class
