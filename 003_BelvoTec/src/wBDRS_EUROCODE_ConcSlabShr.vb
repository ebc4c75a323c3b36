' Implements cBDRS_EUROCODE_ConcSlabShr as a thin delegate over ObjInner and covers capacity
' parameters as both Double and String. Each function is a single call whose integer result
' becomes the return value, and the getters hand data back through ByRef Value.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_ConcSlabShr
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSlabShr)
	Implements cBDRS_EUROCODE_ConcSlabShr
	
	Private Function cBDRS_EUROCODE_ConcSlabShr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabShr.GetCapacityParam
		cBDRS_EUROCODE_ConcSlabShr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' RequestName and Item stay ahead of Value, matching the inner call's order.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabShr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_ConcSlabShr.GetCapacityParamString
		cBDRS_EUROCODE_ConcSlabShr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_ConcSlabShr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabShr.SetCapacityParam
		cBDRS_EUROCODE_ConcSlabShr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' String writes pass Value ByVal, so the inner object cannot change the caller's string.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabShr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_ConcSlabShr.SetCapacityParamString
		cBDRS_EUROCODE_ConcSlabShr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' objInner and version are handed to cWrapper unchanged.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
