' Forwards cBDRS_CANCSA_S6_06_SteelUCompServiceRating capacity parameter reads and writes to
' ObjInner and passes its integer result back unchanged.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CANCSA_S6_06_SteelUCompServiceRating
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompServiceRating)
	Implements cBDRS_CANCSA_S6_06_SteelUCompServiceRating
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompServiceRating_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompServiceRating.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompServiceRating_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompServiceRating_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompServiceRating.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompServiceRating_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' objInner arrives as Object, so nothing at compile time ties it to this interface; the
	''' constructor passes it and version straight to the cWrapper base.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
