' Implements cDCoEurocode_2_2004 by passing each call through to ObjInner and returning the inner
' integer result unchanged. ByRef outputs come back to the caller as the inner call leaves them,
' and this class holds no fields.
Imports System.Runtime.InteropServices

Friend Class wDCoEurocode_2_2004
	Inherits cWrapper(Of cDCoEurocode_2_2004)
	Implements cDCoEurocode_2_2004
#Region "cDCoEurocode_2_2004 Type-Safe (COM-safe) Interfaces and Properties"
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoEurocode_2_2004.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoEurocode_2_2004.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        ''' <summary>
        ''' An omitted ItemType reaches the inner call as eItemType.Objects, because this wrapper
        ''' forwards it explicitly.
        ''' </summary>
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoEurocode_2_2004.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoEurocode_2_2004.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCoEurocode_2_2004 Constructors"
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
