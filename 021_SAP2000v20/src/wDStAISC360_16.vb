' Implements cDStAISC360_16 as a thin forwarder: every member calls the same-named member on
' ObjInner with the same arguments and returns its Integer status. wDesignSteel creates the
' instance once and hands it out from its AISC360_16 property, so callers of that property share
' one.
Option Strict Off
Option Explicit On

Friend Class wDStAISC360_16
	Inherits cWrapper(Of cDStAISC360_16)
	Implements cDStAISC360_16
	
	
	Private Function cDStAISC360_16_GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_16.GetOverwrite
		cDStAISC360_16_GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	
	''' <summary>
	''' Value is ByRef, so the result of the inner call for Item comes back through it; the return
	''' value is only the status.
	''' </summary>
	Private Function cDStAISC360_16_GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_16.GetPreference
		cDStAISC360_16_GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	
	Private Function cDStAISC360_16_SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_16.SetOverwrite
		cDStAISC360_16_SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	
	Private Function cDStAISC360_16_SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_16.SetPreference
		cDStAISC360_16_SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
