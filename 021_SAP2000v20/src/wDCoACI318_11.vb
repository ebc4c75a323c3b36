' Forwards the four cDCoACI318_11 calls to ObjInner and returns each integer result exactly as
' received. ByRef outputs flow back to the caller unchanged, and the class holds no fields of its
' own.
Imports System.Runtime.InteropServices

Friend Class wDCoACI318_11
	Inherits cWrapper(Of cDCoACI318_11)
	Implements cDCoACI318_11
#Region "cDCoACI318_11 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoACI318_11.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoACI318_11.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' If ItemType is left out, eItemType.Objects is forwarded, because the argument is always
        ''' passed explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoACI318_11.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoACI318_11.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoACI318_11 Constructors"
		''' <summary>
		''' Each constructor defers entirely to the base, either with an existing object or with a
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
