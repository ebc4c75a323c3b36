' Forwards every cDCoIndian_IS_456_2000 call to ObjInner and returns its integer result unchanged.
' ByRef arguments pass straight through, so values written by the inner call reach the caller. No
' state is kept in this class.
Imports System.Runtime.InteropServices

Friend Class wDCoIndian_IS_456_2000
	Inherits cWrapper(Of cDCoIndian_IS_456_2000)
	Implements cDCoIndian_IS_456_2000
#Region "cDCoIndian_IS_456_2000 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoIndian_IS_456_2000.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoIndian_IS_456_2000.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' When ItemType is omitted, eItemType.Objects is forwarded, because the wrapper passes the
        ''' parameter explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoIndian_IS_456_2000.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoIndian_IS_456_2000.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoIndian_IS_456_2000 Constructors"
		''' <summary>
		''' The object form wraps an existing instance, and the string form hands the base a channel
		''' name; nothing else happens.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
