Option Strict Off
Option Explicit On

''' <summary>
''' Forwards numeric capacity calls; no Try block exists, so inner exceptions reach the caller
''' unchanged.
''' </summary>
Friend Class wBDRS_EUROCODE_CBox2Crack
	Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Crack)
	Implements cBDRS_EUROCODE_CBox2Crack
	
	''' <summary>
	''' Value is filled through the ByRef argument and the function returns the inner
	''' GetCapacityParam's integer result; RequestName and Item are handed on as given, with no
	''' range check on Item in this class.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Crack_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Crack.GetCapacityParam
		cBDRS_EUROCODE_CBox2Crack_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Value goes in ByVal, so the set never alters the caller's variable, and only the integer
	''' result comes back.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Crack_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Crack.SetCapacityParam
		cBDRS_EUROCODE_CBox2Crack_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
