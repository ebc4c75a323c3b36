' Connects cBDRS_CJ_D62_04_CBoxShear to an inner object by forwarding numeric and string capacity
' parameter calls to ObjInner. The String and Double variants share the same RequestName and Item
' keys and differ only in the type of Value. Each wrapper function returns the inner integer
' unchanged.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CJ_D62_04_CBoxShear
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxShear)
	Implements cBDRS_CJ_D62_04_CBoxShear
	
	Private Function cBDRS_CJ_D62_04_CBoxShear_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxShear_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Value is a ByRef String, so whatever string the inner call leaves, including an empty one,
	''' replaces the caller's text.
	''' </summary>
	Private Function cBDRS_CJ_D62_04_CBoxShear_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.GetCapacityParamString
		cBDRS_CJ_D62_04_CBoxShear_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxShear_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxShear_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxShear_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_CJ_D62_04_CBoxShear.SetCapacityParamString
		cBDRS_CJ_D62_04_CBoxShear_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
