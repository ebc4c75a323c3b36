' Exposes cBASConcTBeam by passing each call straight to the inner object kept by cWrapper, with
' its arguments in the same order and its Integer result returned as is. The members and
' signatures match the concrete solid wrapper one for one, but every call goes to this type's own
' inner object. Results flow back through the ByRef parameters, including any arrays the inner
' side allocates. No state is held beyond the base class, and this layer imposes no order of
' calls.
Option Strict Off
Option Explicit On
Friend Class wBASConcTBeam
	Inherits cWrapper(Of cBASConcTBeam)
	Implements cBASConcTBeam
	
	''' <summary>
	''' Private with Implements means callers reach this only through a cBASConcTBeam reference.
	''' </summary>
	Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcTBeam.CountSuperCutStressPointGirder
		' The inner return value is passed back as is. CountPoint is written through the ByRef
		' parameter, not returned.
		CountSuperCutStressPointGirder = Me.ObjInner.CountSuperCutStressPointGirder(Name,CutIndex,GirderIndex,CountPoint)
	End Function
	
	Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef sname As String) As Integer Implements cBASConcTBeam.GetSuperCutGirderNames
		GetSuperCutGirderNames = Me.ObjInner.GetSuperCutGirderNames(Name,CutIndex,GirderIndex,Item,sname)
	End Function
	
	''' <summary>
	''' mat, RebarCount and the five arrays are all ByRef outputs. Arrays replaced or resized by the
	''' inner call are seen by the caller.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASConcTBeam.GetSuperCutGirderRebarLong
		GetSuperCutGirderRebarLong = Me.ObjInner.GetSuperCutGirderRebarLong(Name,CutIndex,GirderIndex,mat,RebarCount,RebarX,RebarY,DType,RebarSize,NumberBars)
	End Function
	
	''' <summary>
	''' The AreaFactor array is forwarded as the last argument. Apart from it, the argument list
	''' matches the method above, and each one calls its own inner member.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong_1(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASConcTBeam.GetSuperCutGirderRebarLong_1
		GetSuperCutGirderRebarLong_1 = Me.ObjInner.GetSuperCutGirderRebarLong_1(Name,CutIndex,GirderIndex,Mat,RebarCount,RebarX,RebarY,DType,RebarSize,NumberBars,AreaFactor)
	End Function
	
	Private Function GetSuperCutGirderRebarTransv(Name As String, CutIndex As Integer, GirderIndex As Integer, DistBefore As Double, DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer Implements cBASConcTBeam.GetSuperCutGirderRebarTransv
		GetSuperCutGirderRebarTransv = Me.ObjInner.GetSuperCutGirderRebarTransv(Name,CutIndex,GirderIndex,DistBefore,DistAfter,mat,RebarTransv)
	End Function
	
	''' <summary>
	''' TendonIndex is an input. BridgeTendon and TendonObj are the two strings written back to the
	''' caller.
	''' </summary>
	Private Function GetSuperCutGirderTendonNames(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcTBeam.GetSuperCutGirderTendonNames
		GetSuperCutGirderTendonNames = Me.ObjInner.GetSuperCutGirderTendonNames(Name,CutIndex,GirderIndex,TendonIndex,BridgeTendon,TendonObj)
	End Function
	
	Private Function GetSuperCutGirderTendonValues(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcTBeam.GetSuperCutGirderTendonValues
		GetSuperCutGirderTendonValues = Me.ObjInner.GetSuperCutGirderTendonValues(Name,CutIndex,GirderIndex,TendonIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcTBeam.GetSuperCutGirderValues
		GetSuperCutGirderValues = Me.ObjInner.GetSuperCutGirderValues(Name,CutIndex,GirderIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcTBeam.GetSuperCutSectionValues
		GetSuperCutSectionValues = Me.ObjInner.GetSuperCutSectionValues(Name,CutIndex,Item,Value)
	End Function
	
	''' <summary>
	''' PointIndex selects the point. x, y, MatProp, Location and Note are all returned through
	''' ByRef parameters.
	''' </summary>
	Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcTBeam.GetSuperCutStressPointGirder
		GetSuperCutStressPointGirder = Me.ObjInner.GetSuperCutStressPointGirder(Name,CutIndex,GirderIndex,PointIndex,x,y,MatProp,Location,Note)
	End Function
	
	Private Function GetSuperCutWebCoordsAtY(Name As String, CutIndex As Integer, y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer Implements cBASConcTBeam.GetSuperCutWebCoordsAtY
		GetSuperCutWebCoordsAtY = Me.ObjInner.GetSuperCutWebCoordsAtY(Name,CutIndex,y,NumberWebs,WebIsCut,WebLeft,WebRight)
	End Function
	
	''' <summary>
	''' DirectionFlag is passed by value. RebarSpacing is the only value written back.
	''' </summary>
	Private Function GetSuperCutGirderRebarTransvSpac(Name As String, CutIndex As Integer, GirderIndex As Integer, DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer Implements cBASConcTBeam.GetSuperCutGirderRebarTransvSpac
		GetSuperCutGirderRebarTransvSpac = Me.ObjInner.GetSuperCutGirderRebarTransvSpac(Name,CutIndex,GirderIndex,DirectionFlag,RebarSpacing)
	End Function
	
	''' <summary>
	''' The inner object arrives untyped and is stored by cWrapper together with the version.
	''' Nothing is validated here.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
