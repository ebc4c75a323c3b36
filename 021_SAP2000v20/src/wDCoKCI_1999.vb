' Forwards the four cDCoKCI_1999 calls to ObjInner with identical arguments and returns each
' integer result as received. ByRef outputs flow back unchanged, and the class holds no fields.
Imports System.Runtime.InteropServices

Friend Class wDCoKCI_1999
	Inherits cWrapper(Of cDCoKCI_1999)
	Implements cDCoKCI_1999
#Region "cDCoKCI_1999 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Value and ProgDet are ByRef, so whatever the inner call writes to them reaches the
        ''' caller.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoKCI_1999.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoKCI_1999.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoKCI_1999.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoKCI_1999.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoKCI_1999 Constructors"
		''' <summary>
		''' Each constructor defers wholly to the base, either with an object to wrap or with a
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
