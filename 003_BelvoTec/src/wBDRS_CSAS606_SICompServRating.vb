' Relays capacity parameter reads and writes for cBDRS_CSAS606_SICompServRating to ObjInner,
' returns the inner integer untouched and keeps no state.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompServRating
	Inherits cWrapper(Of cBDRS_CSAS606_SICompServRating)
	Implements cBDRS_CSAS606_SICompServRating
	
	Private Function cBDRS_CSAS606_SICompServRating_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompServRating.GetCapacityParam
		cBDRS_CSAS606_SICompServRating_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CSAS606_SICompServRating_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompServRating.SetCapacityParam
		cBDRS_CSAS606_SICompServRating_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Both arguments go straight to the cWrapper base constructor, and this class does no other
	''' setup.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
