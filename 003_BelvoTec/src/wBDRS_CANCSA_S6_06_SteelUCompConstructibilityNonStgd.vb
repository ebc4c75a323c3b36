' Wraps an inner object behind cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd and forwards
' capacity and demand reads and writes one-to-one to ObjInner. Demand calls add a DemandName key
' alongside RequestName and Item. The wrapper only relays arguments and results and holds no state
' of its own.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd)
	Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' RequestName and DemandName are both strings, so the inner call must keep the order
	''' RequestName, DemandName, Item, Value; swapping them would still compile and would silently
	''' query the wrong entry.
	''' </summary>
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.GetDemandParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Value is ByVal here, so the inner object gets a copy and nothing flows back except the
	''' integer result.
	''' </summary>
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd.SetDemandParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibilityNonStgd_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
