' Implements cDCoMexican_RCDF_2004 as a pass-through: each member calls the same-named ObjInner
' method and returns its integer result unchanged. No validation or state is added, and the
' Private members are reachable only via the interface.
Imports System.Runtime.InteropServices

Friend Class wDCoMexican_RCDF_2004
	Inherits cWrapper(Of cDCoMexican_RCDF_2004)
	Implements cDCoMexican_RCDF_2004
#Region "cDCoMexican_RCDF_2004 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoMexican_RCDF_2004.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoMexican_RCDF_2004.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' An omitted ItemType is forwarded as eItemType.Objects, because the wrapper always
        ''' supplies the argument explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoMexican_RCDF_2004.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoMexican_RCDF_2004.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoMexican_RCDF_2004 Constructors"
		''' <summary>
		''' The object form wraps an existing instance; the string form passes a channel name to the
		''' base. Neither adds setup.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
