' Exposes the inner object from cWrapper as cBDRS_AA_L_07_SICompConstNS. Capacity calls are keyed
' by RequestName and Item, demand calls also take a DemandName, and each goes straight to
' ObjInner.
Option Explicit On

Friend Class wBDRS_AA_L_07_SICompConstNS
    Inherits cWrapper(Of cBDRS_AA_L_07_SICompConstNS)
    Implements cBDRS_AA_L_07_SICompConstNS
#Region " Automatic Wrapper Class Code"
    ''' <summary>
    ''' Construction is delegated to cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

#End Region

    ''' <summary>
    ''' The ByRef Value brings back the inner object's number.
    ''' </summary>
    Private Function cBDRS_AA_L_07_SICompConstNS_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.GetCapacityParam
        Return Me.ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Demand reads add DemandName before Item, and the positional call relies on the inner
    ''' GetDemandParam taking them in this order.
    ''' </summary>
    Private Function cBDRS_AA_L_07_SICompConstNS_GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.GetDemandParam
        Return Me.ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function


    Private Function cBDRS_AA_L_07_SICompConstNS_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.SetCapacityParam
        Return Me.ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Demand writes forward all four arguments in the same order, unchecked.
    ''' </summary>
    Private Function cBDRS_AA_L_07_SICompConstNS_SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompConstNS.SetDemandParam
        Return Me.ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

End Class
