' Implements cDCoACI318_08_IBC2009 as a thin pass-through. Each of its four methods calls the
' same-named method on ObjInner with the same arguments and returns that call's integer result.
' Because the members are Private, callers must reach them through the interface.
Imports System.Runtime.InteropServices

Friend Class wDCoACI318_08_IBC2009
	Inherits cWrapper(Of cDCoACI318_08_IBC2009)
	Implements cDCoACI318_08_IBC2009
#Region "cDCoACI318_08_IBC2009 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoACI318_08_IBC2009.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoACI318_08_IBC2009.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' An omitted ItemType reaches the inner call as eItemType.Objects, since this wrapper
        ''' forwards the parameter explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoACI318_08_IBC2009.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoACI318_08_IBC2009.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoACI318_08_IBC2009 Constructors"
		''' <summary>
		''' Both constructors only pass their argument to cWrapper: an existing object in one, a
		''' channel name in the other.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
