' Routes the numeric capacity get and set of cBDRS_CANCSA_S6_06_SteelUCompService to ObjInner
' without altering arguments or results.
Option Strict Off
Option Explicit On

''' <summary>
''' The interface members are implemented by Private functions, so they can be reached only through
''' a cBDRS_CANCSA_S6_06_SteelUCompService reference and not through this class type.
''' </summary>
Friend Class wBDRS_CANCSA_S6_06_SteelUCompService
	Inherits cWrapper(Of cBDRS_CANCSA_S6_06_SteelUCompService)
	Implements cBDRS_CANCSA_S6_06_SteelUCompService
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompService_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompService.GetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompService_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CANCSA_S6_06_SteelUCompService_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CANCSA_S6_06_SteelUCompService.SetCapacityParam
		cBDRS_CANCSA_S6_06_SteelUCompService_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
