' Wraps an object behind the cDCoBS8110_97 interface by forwarding each call to ObjInner with
' identical arguments and returning the inner integer result. No validation or state is added by
' this class.
Imports System.Runtime.InteropServices

Friend Class wDCoBS8110_97
	Inherits cWrapper(Of cDCoBS8110_97)
	Implements cDCoBS8110_97
#Region "cDCoBS8110_97 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoBS8110_97.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoBS8110_97.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' An omitted ItemType is forwarded as eItemType.Objects, because the wrapper supplies the
        ''' argument explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoBS8110_97.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoBS8110_97.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoBS8110_97 Constructors"
		''' <summary>
		''' The object form wraps an existing instance, and the string form passes a channel name to
		''' the base; neither adds any setup.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
