' Gives cBDRS_CJ_D62_04_CBoxFlex callers access to an inner object's capacity and demand
' parameters by forwarding each interface call to ObjInner with identical arguments. Getters use
' ByRef Value to return data and setters pass Value by value. All four functions return the inner
' integer result.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CJ_D62_04_CBoxFlex
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxFlex)
	Implements cBDRS_CJ_D62_04_CBoxFlex
	
	Private Function cBDRS_CJ_D62_04_CBoxFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' DemandName sits between RequestName and Item, and the inner call keeps that order.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxFlex_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.GetDemandParam
		cBDRS_CJ_D62_04_CBoxFlex_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxFlex_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxFlex.SetDemandParam
		cBDRS_CJ_D62_04_CBoxFlex_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	''' <summary>
	''' version is handed to the base as a Double and is not inspected in this class.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
