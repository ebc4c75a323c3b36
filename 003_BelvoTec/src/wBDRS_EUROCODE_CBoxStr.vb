Option Strict Off
Option Explicit On

''' <summary>
''' Forwards numeric capacity get and set. The Private members are reachable only through
''' cBDRS_EUROCODE_CBoxStr.
''' </summary>
Friend Class wBDRS_EUROCODE_CBoxStr
	Inherits cWrapper(Of cBDRS_EUROCODE_CBoxStr)
	Implements cBDRS_EUROCODE_CBoxStr
	
	''' <summary>
	''' Returns the inner GetCapacityParam result as is and leaves Value as the inner call set it,
	''' so an empty RequestName or an out-of-range Item is not caught in this class.
	''' </summary>
	Private Function cBDRS_EUROCODE_CBoxStr_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxStr.GetCapacityParam
		cBDRS_EUROCODE_CBoxStr_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_EUROCODE_CBoxStr_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxStr.SetCapacityParam
		cBDRS_EUROCODE_CBoxStr_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	''' <summary>
	''' Hands objInner and version to the cWrapper constructor; ObjInner, which both functions call,
	''' comes from that base class.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
