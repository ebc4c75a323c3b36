' Delegates the numeric capacity get and set of cBDRS_EUROCODE_CBox2Str to ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_CBox2Str
	Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Str)
	Implements cBDRS_EUROCODE_CBox2Str
	
	Private Function cBDRS_EUROCODE_CBox2Str_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Str.GetCapacityParam
		cBDRS_EUROCODE_CBox2Str_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' This is a pure pass-through: an inner return of 3 comes back as 3, and Value travels ByVal,
	''' so the caller's variable is not touched.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Str_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Str.SetCapacityParam
		cBDRS_EUROCODE_CBox2Str_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
