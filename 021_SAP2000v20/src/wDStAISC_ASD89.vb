' Relays the overwrite and preference get and set calls of cDStAISC_ASD89 to the object wrapped by
' cWrapper and returns its Integer result without change. It holds no data itself. wDesignSteel
' builds it from either the inner AISC_ASD89 member or the shared channel name.
Option Strict Off
Option Explicit On

Friend Class wDStAISC_ASD89
	Inherits cWrapper(Of cDStAISC_ASD89)
	Implements cDStAISC_ASD89
	
	
	Private Function cDStAISC_ASD89_GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC_ASD89.GetOverwrite
		cDStAISC_ASD89_GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	
	Private Function cDStAISC_ASD89_GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC_ASD89.GetPreference
		cDStAISC_ASD89_GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	
	''' <summary>
	''' Value is ByVal here, unlike in GetOverwrite, since it only carries the new setting inward;
	''' ItemType falls back to eItemType.Objects.
	''' </summary>
	Private Function cDStAISC_ASD89_SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC_ASD89.SetOverwrite
		cDStAISC_ASD89_SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	
	Private Function cDStAISC_ASD89_SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC_ASD89.SetPreference
		cDStAISC_ASD89_SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
