Option Strict Off
Option Explicit On

''' <summary>
''' Forwards only the numeric capacity get and set. The inner status code is returned untranslated,
''' and exceptions are not caught here.
''' </summary>
Friend Class wBDRS_CJ_D62_04_CBoxCrkWth
	Inherits cWrapper(Of cBDRS_CJ_D62_04_CBoxCrkWth)
	Implements cBDRS_CJ_D62_04_CBoxCrkWth
	
	Private Function cBDRS_CJ_D62_04_CBoxCrkWth_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkWth.GetCapacityParam
		cBDRS_CJ_D62_04_CBoxCrkWth_GetCapacityParam = ObjInner.GetCapacityParam(RequestName, Item, Value)
	End Function
	
	Private Function cBDRS_CJ_D62_04_CBoxCrkWth_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_CJ_D62_04_CBoxCrkWth.SetCapacityParam
		cBDRS_CJ_D62_04_CBoxCrkWth_SetCapacityParam = ObjInner.SetCapacityParam(RequestName, Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		MyBase.New(objInner, version)
	End Sub
End Class
