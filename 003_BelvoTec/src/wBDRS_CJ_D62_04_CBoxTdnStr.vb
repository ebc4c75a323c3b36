' Forwards the numeric capacity get and set of cBDRS_CJ_D62_04_CBoxTdnStr to ObjInner and returns
' its integer result.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CJ_D62_04_CBoxTdnStr
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxTdnStr)
	Implements cBDRS_CJ_D62_04_CBoxTdnStr
	
	Private Function cBDRS_CJ_D62_04_CBoxTdnStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxTdnStr.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxTdnStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Setting Item 2 to 1.5 sends exactly (RequestName, 2, 1.5) to the inner object, and the
	''' wrapper adds no conversion or validation.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxTdnStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxTdnStr.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxTdnStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
