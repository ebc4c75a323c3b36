' Exposes cBASPrecastComp by forwarding each call, with its arguments in the same order, to the
' inner object held by cWrapper, and returning the inner Integer unchanged. Unlike the two
' concrete wrappers, the stress-point members here also take a GirderPart input, and there are two
' stress-point getters: one without and one with Location and Note. GetSuperCutGirderPropsAtY
' appears here and GetSuperCutWebCoordsAtY does not. All outputs travel back through ByRef
' parameters, and the class keeps no state of its own beyond the base.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Friend Class wBASPrecastComp
	Inherits cWrapper(Of cBASPrecastComp)
	Implements cBASPrecastComp
	
	''' <summary>
	''' GirderPart sits between GirderIndex and CountPoint, and is forwarded in the same position.
	''' </summary>
	Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASPrecastComp.CountSuperCutStressPointGirder
		' The trailing underscore only continues the statement on the next line. The call is a
		' single forwarding statement.
		CountSuperCutStressPointGirder = Me.ObjInner.CountSuperCutStressPointGirder(Name,CutIndex,GirderIndex,GirderPart, _
			CountPoint)
	End Function
	
	Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASPrecastComp.GetSuperCutGirderNames
		GetSuperCutGirderNames = Me.ObjInner.GetSuperCutGirderNames(Name,CutIndex,GirderIndex,Item,SName)
	End Function
	
	''' <summary>
	''' Mat, RebarCount and the five arrays are ByRef, so new or resized arrays from the inner call
	''' reach the caller.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarLong
		GetSuperCutGirderRebarLong = Me.ObjInner.GetSuperCutGirderRebarLong(Name,CutIndex,GirderIndex,Mat,RebarCount, _
			RebarX,RebarY,DType,RebarSize,NumberBars)
	End Function
	
	''' <summary>
	''' This form appends AreaFactor and forwards to the inner GetSuperCutGirderRebarLong_1, not to
	''' the method above.
	''' </summary>
	Private Function GetSuperCutGirderRebarLong_1(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarLong_1
		GetSuperCutGirderRebarLong_1 = Me.ObjInner.GetSuperCutGirderRebarLong_1(Name,CutIndex,GirderIndex,Mat,RebarCount, _
			RebarX,RebarY,DType,RebarSize,NumberBars,AreaFactor)
	End Function
	
	Private Function GetSuperCutGirderRebarTransv(Name As String, CutIndex As Integer, GirderIndex As Integer, DistBefore As Double, DistAfter As Double, ByRef Mat As String, ByRef RebarTransv As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarTransv
		GetSuperCutGirderRebarTransv = Me.ObjInner.GetSuperCutGirderRebarTransv(Name,CutIndex,GirderIndex,DistBefore, _
			DistAfter,Mat,RebarTransv)
	End Function
	
	Private Function GetSuperCutGirderTendonNames(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, ByRef BridgeTendon As String, ByRef TendonObj As String) As Integer Implements cBASPrecastComp.GetSuperCutGirderTendonNames
		GetSuperCutGirderTendonNames = Me.ObjInner.GetSuperCutGirderTendonNames(Name,CutIndex,GirderIndex,TendonIndex, _
			BridgeTendon,TendonObj)
	End Function
	
	''' <summary>
	''' TendonIndex and Item are by-value inputs. Only Value is written back.
	''' </summary>
	Private Function GetSuperCutGirderTendonValues(Name As String, CutIndex As Integer, GirderIndex As Integer, TendonIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderTendonValues
		GetSuperCutGirderTendonValues = Me.ObjInner.GetSuperCutGirderTendonValues(Name,CutIndex,GirderIndex,TendonIndex, _
			Item,Value)
	End Function
	
	Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderValues
		GetSuperCutGirderValues = Me.ObjInner.GetSuperCutGirderValues(Name,CutIndex,GirderIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASPrecastComp.GetSuperCutSectionValues
		GetSuperCutSectionValues = Me.ObjInner.GetSuperCutSectionValues(Name,CutIndex,Item,Value)
	End Function
	
	''' <summary>
	''' This version returns X, Y and MatProp only. Location and Note are available through the _1
	''' member below.
	''' </summary>
	Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String) As Integer Implements cBASPrecastComp.GetSuperCutStressPointGirder
		GetSuperCutStressPointGirder = Me.ObjInner.GetSuperCutStressPointGirder(Name,CutIndex,GirderIndex,GirderPart,PointIndex, _
			X,Y,MatProp)
	End Function
	
	''' <summary>
	''' Has the same inputs as GetSuperCutStressPointGirder, plus Location and Note outputs, and
	''' forwards to the inner _1 member.
	''' </summary>
	Private Function GetSuperCutStressPointGirder_1(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASPrecastComp.GetSuperCutStressPointGirder_1
		GetSuperCutStressPointGirder_1 = Me.ObjInner.GetSuperCutStressPointGirder_1(Name,CutIndex,GirderIndex,GirderPart, _
			PointIndex,X,Y,MatProp,Location,Note)
	End Function
	
	''' <summary>
	''' y and AboveY are inputs passed by value. ycg, Area and Inertia are the three values
	''' returned.
	''' </summary>
	Private Function GetSuperCutGirderPropsAtY(Name As String, CutIndex As Integer, GirderIndex As Integer, y As Double, AboveY As Boolean, ByRef ycg As Double, ByRef Area As Double, ByRef Inertia As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderPropsAtY
		GetSuperCutGirderPropsAtY = Me.ObjInner.GetSuperCutGirderPropsAtY(Name,CutIndex,GirderIndex,y,AboveY,ycg,Area, _
			Inertia)
	End Function
	
	''' <summary>
	''' DirectionFlag goes in by value, and RebarSpacing is written back.
	''' </summary>
	Private Function GetSuperCutGirderRebarTransvSpac(Name As String, CutIndex As Integer, GirderIndex As Integer, DirectionFlag As Integer, ByRef RebarSpacing As Double) As Integer Implements cBASPrecastComp.GetSuperCutGirderRebarTransvSpac
		GetSuperCutGirderRebarTransvSpac = Me.ObjInner.GetSuperCutGirderRebarTransvSpac(Name,CutIndex,GirderIndex, _
			DirectionFlag,RebarSpacing)
	End Function
	
	''' <summary>
	''' Passes the untyped inner object and the version to cWrapper without checking either.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
