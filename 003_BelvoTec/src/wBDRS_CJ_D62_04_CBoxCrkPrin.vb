' Presents an inner object as cBDRS_CJ_D62_04_CBoxCrkPrin and passes capacity queries and updates
' straight to ObjInner. Capacity calls are keyed by RequestName and Item, and demand calls are
' also keyed by DemandName. Each of the four functions returns the inner integer without
' translation.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CJ_D62_04_CBoxCrkPrin
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkPrin)
	Implements cBDRS_CJ_D62_04_CBoxCrkPrin
	
	Private Function cBDRS_CJ_D62_04_CBoxCrkPrin_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxCrkPrin_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' For a read with RequestName r, DemandName d and Item 1, the inner object receives exactly
	''' (r, d, 1, Value) and fills Value in place.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxCrkPrin_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.GetDemandParam
		cBDRS_CJ_D62_04_CBoxCrkPrin_GetDemandParam = ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxCrkPrin_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxCrkPrin_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The write goes through in one step, and nothing here undoes it if the inner call's return
	''' value reports a failure.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxCrkPrin_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkPrin.SetDemandParam
		cBDRS_CJ_D62_04_CBoxCrkPrin_SetDemandParam = ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
