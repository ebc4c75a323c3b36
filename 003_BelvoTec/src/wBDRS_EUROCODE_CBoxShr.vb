' Forwards each member of cBDRS_EUROCODE_CBoxShr, the numeric and string capacity getters and
' setters, to ObjInner with the same arguments and returns its integer result. No state lives in
' this class, so all behaviour, including the handling of unknown request names, comes from the
' inner object.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_CBoxShr
	Inherits cWrapper(Of cBDRS_EUROCODE_CBoxShr)
	Implements cBDRS_EUROCODE_CBoxShr
	
	Private Function cBDRS_EUROCODE_CBoxShr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxShr.GetCapacityParam
		cBDRS_EUROCODE_CBoxShr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The ByRef String parameter lets the inner object replace the caller's text directly.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxShr_GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_CBoxShr.GetCapacityParamString
		cBDRS_EUROCODE_CBoxShr_GetCapacityParamString = ObjInner.GetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_CBoxShr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxShr.SetCapacityParam
		cBDRS_EUROCODE_CBoxShr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Mirrors SetCapacityParam for text values and forwards RequestName, Item and Value unchanged.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxShr_SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_CBoxShr.SetCapacityParamString
		cBDRS_EUROCODE_CBoxShr_SetCapacityParamString = ObjInner.SetCapacityParamString(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
