Option Strict Off
Option Explicit On

''' <summary>
''' Thin forwarder for numeric capacity parameters, reached only through its interface because the
''' members are Private.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSolidFlex
	Inherits cWrapper(Of cBDRS_EUROCODE_ConcSolidFlex)
	Implements cBDRS_EUROCODE_ConcSolidFlex
	
	''' <summary>
	''' Value is ByRef, so whatever the inner GetCapacityParam leaves in it reaches the caller,
	''' while the inner integer result is returned through the function name.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSolidFlex_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidFlex.GetCapacityParam
		cBDRS_EUROCODE_ConcSolidFlex_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' RequestName, Item and Value go through untouched, and because Value is ByVal the caller's
	''' copy stays as it was.
	''' </summary>
	Private Function cBDRS_EUROCODE_ConcSolidFlex_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSolidFlex.SetCapacityParam
		cBDRS_EUROCODE_ConcSolidFlex_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Both arguments go unchanged to the cWrapper constructor, and this class adds no state of its
	''' own.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
