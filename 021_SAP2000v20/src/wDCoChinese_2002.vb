' Presents cDCoChinese_2002 by calling the matching ObjInner method for each member and returning
' that integer result unchanged. The class keeps no state and adds no checks of its own.
Imports System.Runtime.InteropServices

Friend Class wDCoChinese_2002
	Inherits cWrapper(Of cDCoChinese_2002)
	Implements cDCoChinese_2002
#Region "cDCoChinese_2002 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Value and ProgDet are ByRef, so the caller receives whatever the inner GetOverwrite
        ''' writes.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoChinese_2002.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoChinese_2002.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoChinese_2002.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoChinese_2002.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoChinese_2002 Constructors"
		''' <summary>
		''' Each constructor simply hands its argument to the base, either an object to wrap or a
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
