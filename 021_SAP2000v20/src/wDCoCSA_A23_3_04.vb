' Forwards every cDCoCSA_A23_3_04 call to ObjInner and returns its integer result unchanged. ByRef
' parameters are passed straight through, so inner writes reach the caller. The Private members
' are reachable only through the interface.
Imports System.Runtime.InteropServices

Friend Class wDCoCSA_A23_3_04
	Inherits cWrapper(Of cDCoCSA_A23_3_04)
	Implements cDCoCSA_A23_3_04
#Region "cDCoCSA_A23_3_04 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoCSA_A23_3_04.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoCSA_A23_3_04.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' When ItemType is not supplied, the inner SetOverwrite receives eItemType.Objects from
        ''' this signature's default.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoCSA_A23_3_04.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoCSA_A23_3_04.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoCSA_A23_3_04 Constructors"
		''' <summary>
		''' Both constructors only forward to cWrapper, with either an existing object or a channel
		''' name.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
