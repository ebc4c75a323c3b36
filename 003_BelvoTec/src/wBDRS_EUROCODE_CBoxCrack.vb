Option Strict Off
Option Explicit On

''' <summary>
''' Forwards numeric capacity calls and returns the inner object's status code without translating
''' it.
''' </summary>
Friend Class wBDRS_EUROCODE_CBoxCrack
	Inherits cWrapper(Of cBDRS_EUROCODE_CBoxCrack)
	Implements cBDRS_EUROCODE_CBoxCrack
	
	''' <summary>
	''' RequestName, Item and Value are passed straight on; because Value is ByRef here, the
	''' caller's variable ends up holding whatever the inner call leaves in it.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxCrack_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxCrack.GetCapacityParam
		cBDRS_EUROCODE_CBoxCrack_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_CBoxCrack_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxCrack.SetCapacityParam
		cBDRS_EUROCODE_CBoxCrack_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The wrapped object and version go to the cWrapper base constructor unchanged, and this
	''' constructor does no check of its own on objInner.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
