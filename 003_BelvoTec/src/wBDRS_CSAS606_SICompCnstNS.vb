' Stands in for an inner object under cBDRS_CSAS606_SICompCnstNS. It relays capacity parameter
' calls keyed by RequestName and Item, and demand parameter calls that also carry DemandName.
' Calls go straight to ObjInner with their arguments in the original order, and its integer return
' is passed back.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompCnstNS
	Inherits cWrapper(Of cBDRS_CSAS606_SICompCnstNS)
	Implements cBDRS_CSAS606_SICompCnstNS
	
	Private Function cBDRS_CSAS606_SICompCnstNS_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.GetCapacityParam
		cBDRS_CSAS606_SICompCnstNS_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The inner call fills the ByRef Value, and its integer return becomes this function's result,
	''' so both outputs come from the same inner call.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompCnstNS_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.GetDemandParam
		cBDRS_CSAS606_SICompCnstNS_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function cBDRS_CSAS606_SICompCnstNS_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.SetCapacityParam
		cBDRS_CSAS606_SICompCnstNS_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' DemandName is only relayed; it is never compared or stored here.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompCnstNS_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstNS.SetDemandParam
		cBDRS_CSAS606_SICompCnstNS_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
