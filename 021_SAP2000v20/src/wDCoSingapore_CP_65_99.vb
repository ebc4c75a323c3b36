' Forwards the four cDCoSingapore_CP_65_99 calls to ObjInner with the same arguments and returns
' each integer result as is. ByRef outputs come back to the caller as the inner call leaves them,
' and the class holds no fields.
Imports System.Runtime.InteropServices

Friend Class wDCoSingapore_CP_65_99
	Inherits cWrapper(Of cDCoSingapore_CP_65_99)
	Implements cDCoSingapore_CP_65_99
#Region "cDCoSingapore_CP_65_99 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoSingapore_CP_65_99.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoSingapore_CP_65_99.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' If the caller omits ItemType, eItemType.Objects is forwarded, because this wrapper
        ''' passes the argument explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoSingapore_CP_65_99.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoSingapore_CP_65_99.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoSingapore_CP_65_99 Constructors"
		''' <summary>
		''' The object form wraps an existing instance, and the string form gives the base a channel
		''' name; nothing more is done.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
