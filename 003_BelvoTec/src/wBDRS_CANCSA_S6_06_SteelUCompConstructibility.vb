' Exposes cBDRS_CANCSA_S6_06_SteelUCompConstructibility over an inner object held by cWrapper, and
' both of its members are one-line calls to ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSA_S6_06_SteelUCompConstructibility
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompConstructibility)
	Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility
	
	''' <summary>
	''' Value is ByRef, so the number the inner GetCapacityParam writes reaches the caller; the
	''' returned integer is passed on untouched, so an inner result of 3 comes back as 3.
	''' </summary>
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibility_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibility_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompConstructibility_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompConstructibility.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompConstructibility_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
