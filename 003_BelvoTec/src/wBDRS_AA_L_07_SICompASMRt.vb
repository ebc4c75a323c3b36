''' <summary>
''' Passes capacity-parameter reads and writes, keyed by request name and item number, straight to
''' the inner object and returns its integer result unchanged.
''' </summary>
Friend Class wBDRS_AA_L_07_SICompASMRt
    Inherits cWrapper(Of cBDRS_AA_L_07_SICompASMRt)
    Implements cBDRS_AA_L_07_SICompASMRt


    ''' <summary>
    ''' Value is ByRef, so whatever the inner call writes reaches the caller.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_L_07_SICompASMRt.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_L_07_SICompASMRt.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
