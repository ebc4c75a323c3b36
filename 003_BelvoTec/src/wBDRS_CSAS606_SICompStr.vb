' Implements cBDRS_CSAS606_SICompStr purely by delegating its numeric capacity get and set to
' ObjInner.
Option Strict Off
Option Explicit On

Friend Class wBDRS_CSAS606_SICompStr
	Inherits cWrapper(Of cBDRS_CSAS606_SICompStr)
	Implements cBDRS_CSAS606_SICompStr
	
	''' <summary>
	''' If the inner call returns 0 and sets Value to 12.5, the caller gets 0 back and its variable
	''' holds 12.5, because Value is passed ByRef through both calls.
	''' </summary>
	Private Function cBDRS_CSAS606_SICompStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CSAS606_SICompStr.GetCapacityParam
		cBDRS_CSAS606_SICompStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CSAS606_SICompStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CSAS606_SICompStr.SetCapacityParam
		cBDRS_CSAS606_SICompStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
