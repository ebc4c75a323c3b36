' Two wrappers with identical bodies, one for each design interface shown. Each wrapper passes
' GetOverwrite, GetPreference, SetOverwrite and SetPreference to ObjInner and returns the inner
' integer result without checking it. The Get methods return Value, and ProgDet for overwrites,
' through ByRef parameters that the inner call fills. Both classes can be built from an inner
' object or from a channel name, and each constructor hands its argument to cWrapper.
Option Strict Off
Option Explicit On
Friend Class wDAlAA_ASD_2000
	Inherits cWrapper(Of cDAlAA_ASD_2000)
	Implements cDAlAA_ASD_2000
	''' <summary>
	''' Value and ProgDet are outputs: this wrapper only relays what the inner call writes into
	''' them.
	''' </summary>
	Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDAlAA_ASD_2000.GetOverwrite
		GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDAlAA_ASD_2000.GetPreference
		GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	''' <summary>
	''' When the caller omits ItemType, eItemType.Objects is filled in here, so the inner call
	''' always receives an explicit value.
	''' </summary>
	Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDAlAA_ASD_2000.SetOverwrite
		SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDAlAA_ASD_2000.SetPreference
		SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
''' <summary>
''' Matches the class above member for member; a change to one usually belongs in both.
''' </summary>
Friend Class wDAlAA_LRFD_2000
	Inherits cWrapper(Of cDAlAA_LRFD_2000)
	Implements cDAlAA_LRFD_2000
	Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDAlAA_LRFD_2000.GetOverwrite
		GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
	End Function
	Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDAlAA_LRFD_2000.GetPreference
		GetPreference = ObjInner.GetPreference(Item, Value)
	End Function
	''' <summary>
	''' ItemType gets the same Objects default as in the class above.
	''' </summary>
	Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDAlAA_LRFD_2000.SetOverwrite
		SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
	End Function
	Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDAlAA_LRFD_2000.SetPreference
		SetPreference = ObjInner.SetPreference(Item, Value)
	End Function
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
