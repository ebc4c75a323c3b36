' Puts cBDRS_EUROCODE_CBox2Shr in front of an inner object and forwards numeric and text capacity
' parameter calls to ObjInner. The Double and String versions are separate members with the same
' RequestName and Item keys. Each returns the inner integer result unchanged, and the wrapper
' stores nothing.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_CBox2Shr
	Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Shr)
	Implements cBDRS_EUROCODE_CBox2Shr
	
	Private Function cBDRS_EUROCODE_CBox2Shr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Shr.GetCapacityParam
		cBDRS_EUROCODE_CBox2Shr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Text results come back through the ByRef String Value, not through the return value.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Shr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_CBox2Shr.GetCapacityParamString
		cBDRS_EUROCODE_CBox2Shr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_CBox2Shr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Shr.SetCapacityParam
		cBDRS_EUROCODE_CBox2Shr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The string is handed over as given, so an empty Value reaches the inner setter unchanged.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Shr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_CBox2Shr.SetCapacityParamString
		cBDRS_EUROCODE_CBox2Shr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
