' Adapts an inner object to the cBDRS_CANCSAS606_PCCompShrRating interface by passing each numeric
' and string capacity get or set straight to ObjInner and handing back its integer result
' unchanged. No state is kept beyond what the cWrapper base holds, and no argument is checked, so
' empty request names or out-of-range items reach the inner object as given.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSAS606_PCCompShrRating
	Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompShrRating)
	Implements cBDRS_CANCSAS606_PCCompShrRating
	
	Private Function cBDRS_CANCSAS606_PCCompShrRating_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShrRating.GetCapacityParam
		cBDRS_CANCSAS606_PCCompShrRating_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The string result comes back through the ByRef Value, which the inner call writes into
	''' before this function returns.
	''' </summary>
	Private Function cBDRS_CANCSAS606_PCCompShrRating_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShrRating.GetCapacityParamString
		cBDRS_CANCSAS606_PCCompShrRating_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSAS606_PCCompShrRating_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompShrRating.SetCapacityParam
		cBDRS_CANCSAS606_PCCompShrRating_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSAS606_PCCompShrRating_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CANCSAS606_PCCompShrRating.SetCapacityParamString
		cBDRS_CANCSAS606_PCCompShrRating_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
