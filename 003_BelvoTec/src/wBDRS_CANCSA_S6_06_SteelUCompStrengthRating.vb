' Adapts an inner object to cBDRS_CANCSA_S6_06_SteelUCompStrengthRating by relaying numeric
' capacity gets and sets to ObjInner. Nothing is cached, so each call reaches the inner object
' afresh.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSA_S6_06_SteelUCompStrengthRating
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompStrengthRating)
	Implements cBDRS_CANCSA_S6_06_SteelUCompStrengthRating
	
	''' <summary>
	''' The result travels two ways: the integer returned by the inner call becomes this function's
	''' return value, and the number it writes into Value is seen by the caller.
	''' </summary>
	Private Function cBDRS_CANCSA_S6_06_SteelUCompStrengthRating_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrengthRating.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompStrengthRating_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompStrengthRating_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompStrengthRating.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompStrengthRating_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
