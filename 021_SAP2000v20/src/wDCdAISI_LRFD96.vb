' Forwards each cDCdAISI_LRFD96 call straight to ObjInner and returns the inner integer result
' unchanged. ByRef arguments go through as they are, so values the inner call writes reach the
' caller. This class adds no state or checks.
Imports System.Runtime.InteropServices

Friend Class wDCdAISI_LRFD96
	Inherits cWrapper(Of cDCdAISI_LRFD96)
	Implements cDCdAISI_LRFD96
#Region "cDCdAISI_LRFD96 Type-Safe (COM-safe) Interfaces and Properties"
        ''' <summary>
        ''' Value and ProgDet are ByRef, so the caller sees whatever the inner GetOverwrite assigns
        ''' to them.
        ''' </summary>
        Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCdAISI_LRFD96.GetOverwrite
            Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
        End Function
        Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCdAISI_LRFD96.GetPreference
            Return ObjInner.GetPreference(Item, Value)
        End Function
        Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCdAISI_LRFD96.SetOverwrite
            Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
        End Function
        Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCdAISI_LRFD96.SetPreference
            Return ObjInner.SetPreference(Item, Value)
        End Function
#End Region
#Region "cDCdAISI_LRFD96 Constructors"
		''' <summary>
		''' The object form wraps an existing instance, and the string form gives the base a channel
		''' name; neither does anything else.
		''' </summary>
		Public Sub New(ByVal objInner As Object)
			MyBase.New(objInner)
		End Sub
		Public Sub New(ByVal channelName As String)
            MyBase.New(channelName)
		End Sub
#End Region
End Class
