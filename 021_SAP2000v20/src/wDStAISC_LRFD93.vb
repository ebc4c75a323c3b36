' Maps each member of cDStAISC_LRFD93 one to one onto ObjInner, forwarding overwrite and
' preference reads and writes and returning the inner Integer status. Construction is left
' entirely to cWrapper, either around an existing object or from a channel name. wDesignSteel
' keeps the single instance it creates.
Option Strict Off
Option Explicit On

Friend Class wDStAISC_LRFD93
	Inherits cWrapper(Of cDStAISC_LRFD93)
	Implements cDStAISC_LRFD93
	
	
	Private Function cDStAISC_LRFD93_GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC_LRFD93.GetOverwrite
		cDStAISC_LRFD93_GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	
	Private Function cDStAISC_LRFD93_GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC_LRFD93.GetPreference
		cDStAISC_LRFD93_GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	
	Private Function cDStAISC_LRFD93_SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC_LRFD93.SetOverwrite
		cDStAISC_LRFD93_SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	
	Private Function cDStAISC_LRFD93_SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC_LRFD93.SetPreference
		cDStAISC_LRFD93_SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	
	''' <summary>
	''' Both constructors just defer to cWrapper; wDesignSteel passes either its inner object's
	''' AISC_LRFD93 member or its own channel name.
	''' </summary>
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
