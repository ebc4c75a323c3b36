' Forwards the two numeric capacity calls of cBDRS_CANCSAS606_PCCompStr to ObjInner and returns
' the inner integer result as is, with RequestName, Item and Value passed through in the same
' order.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSAS606_PCCompStr
	Inherits cWrapper(Of cBDRS_CANCSAS606_PCCompStr)
	Implements cBDRS_CANCSAS606_PCCompStr
	
	Private Function cBDRS_CANCSAS606_PCCompStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompStr.GetCapacityParam
		cBDRS_CANCSAS606_PCCompStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSAS606_PCCompStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSAS606_PCCompStr.SetCapacityParam
		cBDRS_CANCSAS606_PCCompStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Hands objInner and version to the cWrapper base untouched; this class reads neither itself.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
