' Exposes cBASSteelIComp by forwarding each call, with its arguments in the same order, to the
' inner object held by cWrapper, and returning the inner Integer unchanged. Besides per-cut girder
' queries, it passes through lookups keyed by girder alone, by span, or by panel, such as
' diaphragms, lengths, slab status and stiffeners. There are no tendon or transverse-rebar members
' here. Every output reaches the caller through a ByRef parameter. No state is kept beyond the
' base class, and this layer enforces no call order.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Friend Class wBASSteelIComp
	Inherits cWrapper(Of cBASSteelIComp)
	Implements cBASSteelIComp
	
	''' <summary>
	''' GirderPart is forwarded between GirderIndex and CountPoint, as in the precast wrapper.
	''' </summary>
	Private Function CountSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, ByRef CountPoint As Integer) As Integer Implements cBASSteelIComp.CountSuperCutStressPointGirder
		CountSuperCutStressPointGirder = Me.ObjInner.CountSuperCutStressPointGirder(Name,CutIndex,GirderIndex,GirderPart, _
			CountPoint)
	End Function
	
	''' <summary>
	''' Takes no CutIndex. The query is keyed by Name and GirderIndex, and Count plus five arrays
	''' come back.
	''' </summary>
	Private Function GetCrossDiaphragms(Name As String, GirderIndex As Integer, ByRef Count As Integer, ByRef SpanNumber() As Integer, ByRef GirderDist() As Double, ByRef Side() As Integer, ByRef Skew() As Double, ByRef DiaphProperty() As String) As Integer Implements cBASSteelIComp.GetCrossDiaphragms
		GetCrossDiaphragms = Me.ObjInner.GetCrossDiaphragms(Name,GirderIndex,Count,SpanNumber,GirderDist,Side,Skew,DiaphProperty)
	End Function
	
	''' <summary>
	''' Span and GirderDistance are both ByRef outputs. Only Name, CutIndex and GirderIndex are
	''' inputs.
	''' </summary>
	Private Function GetGirderDistance(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Span As Integer, ByRef GirderDistance As Double) As Integer Implements cBASSteelIComp.GetGirderDistance
		GetGirderDistance = Me.ObjInner.GetGirderDistance(Name,CutIndex,GirderIndex,Span,GirderDistance)
	End Function
	
	''' <summary>
	''' SpanCount and the Length array are written back through ByRef parameters.
	''' </summary>
	Private Function GetGirderLength(Name As String, GirderIndex As Integer, ByRef SpanCount As Integer, ByRef Length() As Double) As Integer Implements cBASSteelIComp.GetGirderLength
		GetGirderLength = Me.ObjInner.GetGirderLength(Name,GirderIndex,SpanCount,Length)
	End Function
	
	''' <summary>
	''' LoadCase and StepNum are by-value inputs that select the result step. Status is the only
	''' output.
	''' </summary>
	Private Function GetSlabStatusAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, LoadCase As String, StepNum As Double, ByRef Status As Integer) As Integer Implements cBASSteelIComp.GetSlabStatusAtGirder
		GetSlabStatusAtGirder = Me.ObjInner.GetSlabStatusAtGirder(Name,CutIndex,GirderIndex,LoadCase,StepNum,Status)
	End Function
	
	''' <summary>
	''' Keyed by Span rather than CutIndex. Value comes back as a string.
	''' </summary>
	Private Function GetSpanGirderNames(Name As String, Span As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As String) As Integer Implements cBASSteelIComp.GetSpanGirderNames
		GetSpanGirderNames = Me.ObjInner.GetSpanGirderNames(Name,Span,GirderIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutGirderNames(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef SName As String) As Integer Implements cBASSteelIComp.GetSuperCutGirderNames
		GetSuperCutGirderNames = Me.ObjInner.GetSuperCutGirderNames(Name,CutIndex,GirderIndex,Item,SName)
	End Function
	
	''' <summary>
	''' MaxGirderCount and GirderPresenceArray are both outputs, so the caller need not size the
	''' array beforehand at this layer.
	''' </summary>
	Private Function GetSuperCutGirderAvailability(Name As String, CutIndex As Integer, ByRef MaxGirderCount As Integer, ByRef GirderPresenceArray() As Integer) As Integer Implements cBASSteelIComp.GetSuperCutGirderAvailability
		GetSuperCutGirderAvailability = Me.ObjInner.GetSuperCutGirderAvailability(Name,CutIndex,MaxGirderCount,GirderPresenceArray)
	End Function
	
	Private Function GetSuperCutGirderRebarLong(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer) As Integer Implements cBASSteelIComp.GetSuperCutGirderRebarLong
		GetSuperCutGirderRebarLong = Me.ObjInner.GetSuperCutGirderRebarLong(Name,CutIndex,GirderIndex,Mat,RebarCount, _
			RebarX,RebarY,DType,RebarSize,NumberBars)
	End Function
	
	Private Function GetSuperCutGirderRebarLong_1(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef Mat As String, ByRef RebarCount As Integer, ByRef RebarX() As Double, ByRef RebarY() As Double, ByRef DType() As Integer, ByRef RebarSize() As String, ByRef NumberBars() As Integer, ByRef AreaFactor() As Double) As Integer Implements cBASSteelIComp.GetSuperCutGirderRebarLong_1
		GetSuperCutGirderRebarLong_1 = Me.ObjInner.GetSuperCutGirderRebarLong_1(Name,CutIndex,GirderIndex,Mat,RebarCount, _
			RebarX,RebarY,DType,RebarSize,NumberBars,AreaFactor)
	End Function
	
	Private Function GetSuperCutGirderValues(Name As String, CutIndex As Integer, GirderIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetSuperCutGirderValues
		GetSuperCutGirderValues = Me.ObjInner.GetSuperCutGirderValues(Name,CutIndex,GirderIndex,Item,Value)
	End Function
	
	Private Function GetSuperCutSectionValues(Name As String, CutIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetSuperCutSectionValues
		GetSuperCutSectionValues = Me.ObjInner.GetSuperCutSectionValues(Name,CutIndex,Item,Value)
	End Function
	
	''' <summary>
	''' Here the base name already carries GirderPart, Location and Note, so there is no separate _1
	''' form.
	''' </summary>
	Private Function GetSuperCutStressPointGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, GirderPart As Integer, PointIndex As Integer, ByRef X As Double, ByRef Y As Double, ByRef MatProp As String, ByRef Location As Integer, ByRef Note As String) As Integer Implements cBASSteelIComp.GetSuperCutStressPointGirder
		GetSuperCutStressPointGirder = Me.ObjInner.GetSuperCutStressPointGirder(Name,CutIndex,GirderIndex,GirderPart, _
			PointIndex,X,Y,MatProp,Location,Note)
	End Function
	
	''' <summary>
	''' Returns two ratios, TopAreaRatio and BotAreaRatio, through ByRef parameters.
	''' </summary>
	Private Function GetSuperCutGirderFlangeNetAreaRatios(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef TopAreaRatio As Double, ByRef BotAreaRatio As Double) As Integer Implements cBASSteelIComp.GetSuperCutGirderFlangeNetAreaRatios
		GetSuperCutGirderFlangeNetAreaRatios = Me.ObjInner.GetSuperCutGirderFlangeNetAreaRatios(Name,CutIndex,GirderIndex, _
			TopAreaRatio,BotAreaRatio)
	End Function
	
	''' <summary>
	''' Six outputs: two cut indexes and a distance ratio for the downward side, then the same three
	''' for the upward side, forwarded in that order.
	''' </summary>
	Private Function GetGirderDiaphragmsCutIndex(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef DwnDiaphCutIndex1 As Integer, ByRef DwnDiaphCutIndex2 As Integer, ByRef DwnDistRatio As Double, ByRef UpDiaphCutIndex1 As Integer, ByRef UpDiaphCutIndex2 As Integer, ByRef UpDistRatio As Double) As Integer Implements cBASSteelIComp.GetGirderDiaphragmsCutIndex
		GetGirderDiaphragmsCutIndex = Me.ObjInner.GetGirderDiaphragmsCutIndex(Name,CutIndex,GirderIndex,DwnDiaphCutIndex1, _
			DwnDiaphCutIndex2,DwnDistRatio,UpDiaphCutIndex1,UpDiaphCutIndex2,UpDistRatio)
	End Function
	
	''' <summary>
	''' Keyed by PanelIndex instead of a cut. Item selects what is returned in Value.
	''' </summary>
	Private Function GetPanelInfo(Name As String, PanelIndex As Integer, Item As Integer, ByRef Value As Double) As Integer Implements cBASSteelIComp.GetPanelInfo
		GetPanelInfo = Me.ObjInner.GetPanelInfo(Name,PanelIndex,Item,Value)
	End Function
	
	''' <summary>
	''' NumberItems and the VertLocation, Area, Ixx and Iyy arrays are all written back to the
	''' caller.
	''' </summary>
	Private Function GetLongStiffAtGirder(Name As String, CutIndex As Integer, GirderIndex As Integer, ByRef NumberItems As Integer, ByRef VertLocation() As Double, ByRef Area() As Double, ByRef Ixx() As Double, ByRef Iyy() As Double) As Integer Implements cBASSteelIComp.GetLongStiffAtGirder
		GetLongStiffAtGirder = Me.ObjInner.GetLongStiffAtGirder(Name,CutIndex,GirderIndex,NumberItems,VertLocation,Area, _
			Ixx,Iyy)
	End Function
	
	''' <summary>
	''' Stores the untyped inner object and the version through cWrapper. No check is made here.
	''' </summary>
	Public Sub New(objInner As Object, version As Double)
		MyBase.New(objInner, version)
	End Sub
	
End Class
