' Presents the inner object as cBDRS_AA_L_07_SICompServRt. Each of its two members does nothing
' but call the same-named method on ObjInner.
Option Explicit On

Friend Class wBDRS_AA_L_07_SICompServRt
    Inherits cWrapper(Of cBDRS_AA_L_07_SICompServRt)
    Implements cBDRS_AA_L_07_SICompServRt
#Region " Automatic Wrapper Class Code"
    ''' <summary>
    ''' Construction goes to cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

#End Region

    ''' <summary>
    ''' Reachable only through the interface. The ByRef Value returns the inner object's number.
    ''' </summary>
    Private Function cBDRS_AA_L_07_SICompServRt_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServRt.GetCapacityParam
        Return Me.ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Value is sent by value and the result is returned unchanged.
    ''' </summary>
    Private Function cBDRS_AA_L_07_SICompServRt_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompServRt.SetCapacityParam
        Return Me.ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

End Class
