' Forwards the four cDCoChinese_2010 calls to ObjInner with the same arguments and returns each
' integer result as is. The members are Private, so they are callable only through an interface
' reference.
Imports System.Runtime.InteropServices

Friend Class wDCoChinese_2010
	Inherits cWrapper(Of cDCoChinese_2010)
	Implements cDCoChinese_2010
#Region "cDCoChinese_2010 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoChinese_2010.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoChinese_2010.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' If the caller leaves out ItemType, eItemType.Objects is forwarded, since the argument is
        ''' always passed explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoChinese_2010.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoChinese_2010.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoChinese_2010 Constructors"
		''' <summary>
		''' The object form wraps an existing instance; the string form gives the base a channel
		''' name. Neither does more.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
