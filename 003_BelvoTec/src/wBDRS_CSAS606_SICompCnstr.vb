' Maps cBDRS_CSAS606_SICompCnstr onto ObjInner, and its capacity getter and setter are each a
' single forwarding call.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompCnstr
	Inherits cWrapper(Of cBDRS_CSAS606_SICompCnstr)
	Implements cBDRS_CSAS606_SICompCnstr
	
	Private Function cBDRS_CSAS606_SICompCnstr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstr.GetCapacityParam
		cBDRS_CSAS606_SICompCnstr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' The setter has no guard, so a Value of 0 or a negative Item reaches the inner object
	''' untouched.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompCnstr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompCnstr.SetCapacityParam
		cBDRS_CSAS606_SICompCnstr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
