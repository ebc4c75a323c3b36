' Forwards the overwrite and preference calls of the cDStAISC360_05_IBC2006 interface to ObjInner,
' the object held by the cWrapper base, and returns its Integer result unchanged. No state lives
' here, and which object answers depends only on the constructor used. wDesignSteel builds one of
' these each time it is constructed.
Option Strict Off
Option Explicit On

Friend Class wDStAISC360_05_IBC2006
	Inherits cWrapper(Of cDStAISC360_05_IBC2006)
	Implements cDStAISC360_05_IBC2006
	
	
	''' <summary>
	''' Value and ProgDet are ByRef outputs, handed straight to the inner call so that what it
	''' writes comes back to the caller.
	''' </summary>
	Private Function cDStAISC360_05_IBC2006_GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_05_IBC2006.GetOverwrite
		cDStAISC360_05_IBC2006_GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	
	Private Function cDStAISC360_05_IBC2006_GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_05_IBC2006.GetPreference
		cDStAISC360_05_IBC2006_GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	
	Private Function cDStAISC360_05_IBC2006_SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_05_IBC2006.SetOverwrite
		cDStAISC360_05_IBC2006_SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	
	Private Function cDStAISC360_05_IBC2006_SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_05_IBC2006.SetPreference
		cDStAISC360_05_IBC2006_SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
