' Exposes the cBASConcSolid interface by passing every call, unchanged, to the inner object held
' by the cWrapper base. Each method sends its arguments, in the same order, to the member of
' ObjInner with the same name, and returns that member's Integer result as its own. Any status or
' error value therefore comes straight from the inner object. Output parameters are declared ByRef
' here and passed on as they are, so values and arrays written by the inner call reach the
' original caller. The wrapper keeps no state beyond what the base class holds and adds no
' required order of calls.
Option Strict Off
Option Explicit On
Friend Class wBASConcSolid
	Inherits cWrapper(Of cBASConcSolid)
	Implements cBASConcSolid
	
	''' <summary>
	''' Each member is Private but implements the interface, so it can be reached only through a
	''' cBASConcSolid reference. Code holding the wrapper's own class type cannot call it directly.
	''' </summary>
	Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef CountPoint As Integer) As Integer Implements cBASConcSolid.CountSuperCutStressPointGirder
		' Assigning to the function name sets the return value, so the inner Integer comes back
		' unchanged. No status is checked or translated at this layer.
		CountSuperCutStressPointGirder = Me.ObjInner.CountSuperCutStressPointGirder(Name,CutIndex,GirderIndex,CountPoint)
	End Function
	
	Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef sname As String) As Integer Implements cBASConcSolid.GetSuperCutGirderNames
		GetSuperCutGirderNames = Me.ObjInner.GetSuperCutGirderNames(Name,CutIndex,GirderIndex,Item,sname)
	End Function
	
	''' <summary>
	''' RebarCount and the five arrays are ByRef. If the inner call creates or resizes an array, the
	''' caller's variable then refers to that new array.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarLong
		GetSuperCutGirderRebarLong = Me.ObjInner.GetSuperCutGirderRebarLong(Name,CutIndex,GirderIndex,mat,RebarCount,RebarX,RebarY,DType,RebarSize,NumberBars)
	End Function
	
	''' <summary>
	''' Takes the same inputs as GetSuperCutGirderRebarLong, with AreaFactor added as the last
	''' argument. It forwards to its own inner member rather than going through the other wrapper
	''' method.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong_1(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarLong_1
		GetSuperCutGirderRebarLong_1 = Me.ObjInner.GetSuperCutGirderRebarLong_1(Name,CutIndex,GirderIndex,Mat,RebarCount,RebarX,RebarY,DType,RebarSize,NumberBars,AreaFactor)
	End Function
	
	''' <summary>
	''' DistBefore and DistAfter go in by value, so only mat and RebarTransv are written back to the
	''' caller.
	''' </summary>
	Private Function GetSuperCutGirderRebarTransv(Name As String, CutIndex As Integer, GirderIndex As Integer, DistBefore As Double, DistAfter As Double, ByRef mat As String, ByRef RebarTransv As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarTransv
		GetSuperCutGirderRebarTransv = Me.ObjInner.GetSuperCutGirderRebarTransv(Name,CutIndex,GirderIndex,DistBefore,DistAfter,mat,RebarTransv)
	End Function
	
	Private Function GetSuperCutGirderTendonNames(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASConcSolid.GetSuperCutGirderTendonNames
		GetSuperCutGirderTendonNames = Me.ObjInner.GetSuperCutGirderTendonNames(Name,CutIndex,GirderIndex,TendonIndex,BridgeTendon,TendonObj)
	End Function
	
	Private Function GetSuperCutGirderTendonValues(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderTendonValues
		GetSuperCutGirderTendonValues = Me.ObjInner.GetSuperCutGirderTendonValues(Name,CutIndex,GirderIndex,TendonIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderValues
		GetSuperCutGirderValues = Me.ObjInner.GetSuperCutGirderValues(Name,CutIndex,GirderIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASConcSolid.GetSuperCutSectionValues
		GetSuperCutSectionValues = Me.ObjInner.GetSuperCutSectionValues(Name,CutIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, PointIndex As Integer, ByRef x As Double, ByRef y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASConcSolid.GetSuperCutStressPointGirder
		GetSuperCutStressPointGirder = Me.ObjInner.GetSuperCutStressPointGirder(Name,CutIndex,GirderIndex,PointIndex,x,y,MatProp,Location,Note)
	End Function
	
	''' <summary>
	''' The y level is only an input. NumberWebs and the WebIsCut, WebLeft and WebRight arrays are
	''' the outputs the inner call can fill.
	''' </summary>
	Private Function GetSuperCutWebCoordsAtY(Name As String, CutIndex As Integer, y As Double, ByRef NumberWebs As Integer, ByRef WebIsCut() As Boolean, ByRef WebLeft() As Double, ByRef WebRight() As Double) As Integer Implements cBASConcSolid.GetSuperCutWebCoordsAtY
		GetSuperCutWebCoordsAtY = Me.ObjInner.GetSuperCutWebCoordsAtY(Name,CutIndex,y,NumberWebs,WebIsCut,WebLeft,WebRight)
	End Function
	
	Private Function GetSuperCutGirderRebarTransvSpac(Name As String, CutIndex As Integer, GirderIndex As Integer, DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer Implements cBASConcSolid.GetSuperCutGirderRebarTransvSpac
		GetSuperCutGirderRebarTransvSpac = Me.ObjInner.GetSuperCutGirderRebarTransvSpac(Name,CutIndex,GirderIndex,DirectionFlag,RebarSpacing)
	End Function
	
	''' <summary>
	''' Accepts the inner object as a plain Object and hands it, with the version number, to
	''' cWrapper. No type or Nothing check is done here.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
