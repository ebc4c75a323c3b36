' Forwards each call on the cDCdAISI_ASD96 interface to ObjInner, the object held by cWrapper, and
' returns its integer result unchanged. The class keeps no state of its own, and its members are
' Private, so they can be reached only through an interface reference.
Imports System.Runtime.InteropServices

Friend Class wDCdAISI_ASD96
	Inherits cWrapper(Of cDCdAISI_ASD96)
	Implements cDCdAISI_ASD96
#Region "cDCdAISI_ASD96 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCdAISI_ASD96.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCdAISI_ASD96.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' When the caller omits ItemType, eItemType.Objects is what gets passed on, because the
        ''' wrapper always forwards the argument explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCdAISI_ASD96.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCdAISI_ASD96.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCdAISI_ASD96 Constructors"
		''' <summary>
		''' Both constructors just hand their argument to the base: one wraps an existing object,
		''' the other passes a channel name.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
