' Exposes an inner object through cBDRS_CSAS606_SICompServ by forwarding its two capacity members
' to ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompServ
	Inherits cWrapper(Of cBDRS_CSAS606_SICompServ)
	Implements cBDRS_CSAS606_SICompServ
	
	''' <summary>
	''' The function is declared Private but is bound to the interface by Implements, so it runs
	''' only when called through a cBDRS_CSAS606_SICompServ reference.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompServ_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompServ.GetCapacityParam
		cBDRS_CSAS606_SICompServ_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CSAS606_SICompServ_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompServ.SetCapacityParam
		cBDRS_CSAS606_SICompServ_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
