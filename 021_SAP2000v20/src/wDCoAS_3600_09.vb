' Passes each cDCoAS_3600_09 call through to ObjInner and returns its integer result unchanged.
' The members are Private implementations, so they are reachable only via the interface, and no
' state is kept here.
Imports System.Runtime.InteropServices

Friend Class wDCoAS_3600_09
	Inherits cWrapper(Of cDCoAS_3600_09)
	Implements cDCoAS_3600_09
#Region "cDCoAS_3600_09 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Both Value and ProgDet are ByRef, so whatever the inner call assigns to them is visible
        ''' to the caller.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoAS_3600_09.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoAS_3600_09.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoAS_3600_09.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoAS_3600_09.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoAS_3600_09 Constructors"
		''' <summary>
		''' Both constructors forward only to the base: one with an object to wrap, one with a
		''' channel name.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
