' Wraps an object behind cDCoHong_Kong_CP_2013: each member calls the matching ObjInner method
' with identical arguments and returns its integer result. The class adds no state or validation,
' and its Private members are reachable only via the interface.
Imports System.Runtime.InteropServices

Friend Class wDCoHong_Kong_CP_2013
	Inherits cWrapper(Of cDCoHong_Kong_CP_2013)
	Implements cDCoHong_Kong_CP_2013
#Region "cDCoHong_Kong_CP_2013 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Value and ProgDet are ByRef, so the caller sees whatever the inner call assigns to them.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoHong_Kong_CP_2013.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoHong_Kong_CP_2013.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoHong_Kong_CP_2013.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoHong_Kong_CP_2013.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoHong_Kong_CP_2013 Constructors"
		''' <summary>
		''' Each constructor passes its argument straight to the base: an existing object here, a
		''' channel name below.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
