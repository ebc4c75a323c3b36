''' <summary>
''' Forwards getting and setting a numeric capacity parameter for a named request and item to the
''' inner object, adding no checks and keeping its return code.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompLFMServiceRt
    Inherits cWrapper(Of cBDRS_AA_L_07_SICompLFMServiceRt)
    Implements cBDRS_AA_L_07_SICompLFMServiceRt


    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompLFMServiceRt.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompLFMServiceRt.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    ''' <summary>
    ''' The base casts objInner to the interface; a mismatch leaves calls here without a target.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
