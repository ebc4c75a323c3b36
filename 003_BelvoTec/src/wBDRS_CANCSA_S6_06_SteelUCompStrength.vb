' Implements cBDRS_CANCSA_S6_06_SteelUCompStrength as a pass-through: each of its two members
' calls the same-named method on ObjInner and returns that result.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSA_S6_06_SteelUCompStrength
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompStrength)
	Implements cBDRS_CANCSA_S6_06_SteelUCompStrength
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompStrength_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrength.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompStrength_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' No range check on Item or Value happens here, so whatever the inner SetCapacityParam does
	''' with, say, Item = -1 or Value = 0 is what the caller sees.
	''' </summary>
	Private Function cBDRS_CANCSA_S6_06_SteelUCompStrength_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrength.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompStrength_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
