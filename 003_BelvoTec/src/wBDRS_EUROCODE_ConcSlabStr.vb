' Relays the numeric capacity get and set of cBDRS_EUROCODE_ConcSlabStr to ObjInner and returns
' its integer result.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_ConcSlabStr
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSlabStr)
	Implements cBDRS_EUROCODE_ConcSlabStr
	
	Private Function cBDRS_EUROCODE_ConcSlabStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabStr.GetCapacityParam
		cBDRS_EUROCODE_ConcSlabStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Setting Item 1 to 250.0 sends (RequestName, 1, 250.0) to the inner object and returns
	''' whatever integer it gives back, with nothing cached here.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabStr.SetCapacityParam
		cBDRS_EUROCODE_ConcSlabStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
