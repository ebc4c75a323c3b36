' Forwards the capacity parameters of cBDRS_CSAS606_SICompStrRating to ObjInner, and arguments and
' integer results pass through unmodified.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompStrRating
	Inherits cWrapper(Of cBDRS_CSAS606_SICompStrRating)
	Implements cBDRS_CSAS606_SICompStrRating
	
	Private Function cBDRS_CSAS606_SICompStrRating_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompStrRating.GetCapacityParam
		cBDRS_CSAS606_SICompStrRating_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' RequestName, Item and Value keep their order in the inner call, so the inner object sees
	''' exactly what the interface caller supplied.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompStrRating_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompStrRating.SetCapacityParam
		cBDRS_CSAS606_SICompStrRating_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
