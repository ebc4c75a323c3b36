Option Strict Off
Option Explicit On

''' <summary>
''' Pass-through for numeric capacity parameters; nothing is validated or cached before the inner
''' object is called.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSlabFlex
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSlabFlex)
	Implements cBDRS_EUROCODE_ConcSlabFlex
	
	''' <summary>
	''' The result is assigned to the function name, so it is exactly the integer the inner object
	''' returns, and Value, being ByRef, carries the inner object's output back.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabFlex.GetCapacityParam
		cBDRS_EUROCODE_ConcSlabFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Mirrors the get path except that Value is passed by value, so the caller learns the outcome
	''' only from the returned integer.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSlabFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabFlex.SetCapacityParam
		cBDRS_EUROCODE_ConcSlabFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
