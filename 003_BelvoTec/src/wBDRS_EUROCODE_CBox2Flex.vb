' Adapts an inner object to cBDRS_EUROCODE_CBox2Flex by forwarding its numeric capacity get and
' set to ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_CBox2Flex
	Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Flex)
	Implements cBDRS_EUROCODE_CBox2Flex
	
	''' <summary>
	''' Whatever the inner GetCapacityParam writes into Value, and the integer it returns, reach the
	''' caller unchanged.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBox2Flex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Flex.GetCapacityParam
		cBDRS_EUROCODE_CBox2Flex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_CBox2Flex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Flex.SetCapacityParam
		cBDRS_EUROCODE_CBox2Flex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
