' Wraps an object behind cDCoSP63133302011 by calling the matching ObjInner method for each member
' and returning its integer result unchanged. Members are Private, so callers must use the
' interface, and no checks are added here.
Imports System.Runtime.InteropServices

Friend Class wDCoSP63133302011
	Inherits cWrapper(Of cDCoSP63133302011)
	Implements cDCoSP63133302011
#Region "cDCoSP63133302011 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Value and ProgDet are ByRef, so the caller receives whatever the inner GetOverwrite
        ''' assigns.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoSP63133302011.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoSP63133302011.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoSP63133302011.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoSP63133302011.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoSP63133302011 Constructors"
		''' <summary>
		''' Each constructor forwards only to the base, either with an object to wrap or with a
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
