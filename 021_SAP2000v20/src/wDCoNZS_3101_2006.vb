' Forwards every cDCoNZS_3101_2006 call to ObjInner and returns the inner integer result
' unchanged. ByRef parameters go straight through, so inner writes reach the caller. The class
' keeps no state of its own.
Imports System.Runtime.InteropServices

Friend Class wDCoNZS_3101_2006
	Inherits cWrapper(Of cDCoNZS_3101_2006)
	Implements cDCoNZS_3101_2006
#Region "cDCoNZS_3101_2006 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoNZS_3101_2006.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoNZS_3101_2006.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' When ItemType is not given, eItemType.Objects is what the inner SetOverwrite receives,
        ''' since it is passed explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoNZS_3101_2006.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoNZS_3101_2006.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoNZS_3101_2006 Constructors"
		''' <summary>
		''' Both constructors just hand their argument to cWrapper: an existing object or a channel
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
