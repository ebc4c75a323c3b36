' Implements cBDRS_CJ_D62_04_CBoxPrin by delegation: capacity and demand parameter reads and
' writes go unchanged to ObjInner, and its integer result is returned. The wrapper holds nothing
' of its own, so repeated calls with the same arguments see whatever the inner object currently
' holds.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CJ_D62_04_CBoxPrin
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxPrin)
	Implements cBDRS_CJ_D62_04_CBoxPrin
	
	Private Function cBDRS_CJ_D62_04_CBoxPrin_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxPrin_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Empty or unknown RequestName or DemandName values are not filtered here; the inner
	''' GetDemandParam decides the outcome.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxPrin_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.GetDemandParam
		cBDRS_CJ_D62_04_CBoxPrin_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxPrin_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxPrin_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' This is the set counterpart of the demand read above; Value is passed ByVal, so only the
	''' integer result comes back.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxPrin_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxPrin.SetDemandParam
		cBDRS_CJ_D62_04_CBoxPrin_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
