Option Strict Off
Option Explicit On

''' <summary>
''' Thin forwarder for numeric capacity parameters; exceptions and failing status codes pass
''' through.
''' </summary>
Friend Class wBDRS_EUROCODE_CBoxFlex
	Inherits cWrapper(Of cBDRS_EUROCODE_CBoxFlex)
	Implements cBDRS_EUROCODE_CBoxFlex
	
	''' <summary>
	''' The inner call writes the requested value into Value by reference, and its integer result
	''' becomes this function's return value by assignment to the function name.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxFlex.GetCapacityParam
		cBDRS_EUROCODE_CBoxFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Only the integer result comes back here, since Value is ByVal and nothing the inner object
	''' does to its copy reaches the caller.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxFlex.SetCapacityParam
		cBDRS_EUROCODE_CBoxFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
