' Adapts the inner object in cWrapper to cBDRS_AA_L_07_CTBeamStress. Its two capacity members
' simply forward to ObjInner.
Option Explicit On

Friend Class wBDRS_AA_L_07_CTBeamStress
    Inherits cWrapper(Of cBDRS_AA_L_07_CTBeamStress)
    Implements cBDRS_AA_L_07_CTBeamStress
#Region " Automatic Wrapper Class Code"
    ''' <summary>
    ''' Both arguments pass to the base constructor.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

#End Region

    ''' <summary>
    ''' Only reachable through the interface. The ByRef Value receives the inner call's number.
    ''' </summary>
    Private Function cBDRS_AA_L_07_CTBeamStress_GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_CTBeamStress.GetCapacityParam
        Return Me.ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function


    ''' <summary>
    ''' Returns the inner call's Integer as is.
    ''' </summary>
    Private Function cBDRS_AA_L_07_CTBeamStress_SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_CTBeamStress.SetCapacityParam
        Return Me.ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

End Class
