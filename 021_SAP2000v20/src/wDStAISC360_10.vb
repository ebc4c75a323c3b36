' Passes each overwrite and preference call of cDStAISC360_10 straight to ObjInner from the
' cWrapper base and returns the inner Integer unchanged, adding no checks or state. wDesignSteel
' creates one instance with the same kind of constructor it was itself built with, and returns it
' from its AISC360_10 property.
Option Strict Off
Option Explicit On

Friend Class wDStAISC360_10
	Inherits cWrapper(Of cDStAISC360_10)
	Implements cDStAISC360_10
	
	
	Private Function cDStAISC360_10_GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDStAISC360_10.GetOverwrite
		cDStAISC360_10_GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	
	Private Function cDStAISC360_10_GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDStAISC360_10.GetPreference
		cDStAISC360_10_GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	
	''' <summary>
	''' If ItemType is left out, eItemType.Objects is what the inner call receives.
	''' </summary>
	Private Function cDStAISC360_10_SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDStAISC360_10.SetOverwrite
		cDStAISC360_10_SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	
	Private Function cDStAISC360_10_SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDStAISC360_10.SetPreference
		cDStAISC360_10_SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	
	Public Sub New(ByVal objInner As Object)
		MyBase.New(objInner)
	End Sub
	
	Public Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
