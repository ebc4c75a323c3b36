' Exposes cBDRS_EUROCODE_ConcSlabCrack over an inner object by forwarding its two numeric capacity
' calls to ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_EUROCODE_ConcSlabCrack
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSlabCrack)
	Implements cBDRS_EUROCODE_ConcSlabCrack
	
	Private Function cBDRS_EUROCODE_ConcSlabCrack_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabCrack.GetCapacityParam
		cBDRS_EUROCODE_ConcSlabCrack_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' No validation happens here, so a Value of 0 or an Item outside any expected range passes
	''' straight to the inner setter.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabCrack_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabCrack.SetCapacityParam
		cBDRS_EUROCODE_ConcSlabCrack_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
