' Implements cDCoTS_500_2000 by passing each call through to ObjInner and returning its integer
' result unchanged. The class adds no state or validation, and its Private members are callable
' only through the interface.
Imports System.Runtime.InteropServices

Friend Class wDCoTS_500_2000
	Inherits cWrapper(Of cDCoTS_500_2000)
	Implements cDCoTS_500_2000
#Region "cDCoTS_500_2000 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoTS_500_2000.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoTS_500_2000.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' When ItemType is omitted, the inner call receives eItemType.Objects from this
        ''' signature's default.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoTS_500_2000.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoTS_500_2000.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoTS_500_2000 Constructors"
		''' <summary>
		''' Both constructors defer entirely to cWrapper, with either an existing object or a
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
