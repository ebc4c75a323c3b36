Option Strict Off
Option Explicit On

''' <summary>
''' Forwards numeric capacity calls. Failing status codes and exceptions from the inner object reach
''' the caller unchanged.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSolidCrack
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSolidCrack)
	Implements cBDRS_EUROCODE_ConcSolidCrack
	
	''' <summary>
	''' RequestName and Item go to the inner object as given, and Value, being ByRef, carries the
	''' inner call's output back into the caller's variable.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSolidCrack_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidCrack.GetCapacityParam
		cBDRS_EUROCODE_ConcSolidCrack_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Value is ByVal, so this set cannot change the caller's variable, and the inner object's
	''' integer result is the only thing returned.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSolidCrack_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidCrack.SetCapacityParam
		cBDRS_EUROCODE_ConcSolidCrack_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Construction just forwards objInner and version to cWrapper, which supplies the ObjInner
	''' used by both functions above.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
