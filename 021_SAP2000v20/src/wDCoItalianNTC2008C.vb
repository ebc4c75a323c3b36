' Presents cDCoItalianNTC2008C by forwarding each call to ObjInner and returning the inner integer
' result exactly. The members are Private implementations, callable only through the interface,
' and the class adds no checks.
Imports System.Runtime.InteropServices

Friend Class wDCoItalianNTC2008C
	Inherits cWrapper(Of cDCoItalianNTC2008C)
	Implements cDCoItalianNTC2008C
#Region "cDCoItalianNTC2008C Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoItalianNTC2008C.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoItalianNTC2008C.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' If ItemType is left out, the inner SetOverwrite receives eItemType.Objects from this
        ''' signature's default.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoItalianNTC2008C.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoItalianNTC2008C.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoItalianNTC2008C Constructors"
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
