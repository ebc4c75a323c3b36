''' <summary>
''' Exposes one capacity-parameter getter and setter. Each call is forwarded unchanged to the inner
''' object held by the cWrapper base, and its Integer result comes back as is.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxFlex
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxFlex)
    Implements cBDRS_AA_S_02_CBoxFlex
    ''' <summary>
    ''' Value is ByRef, so whatever number ObjInner writes into it reaches the caller.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
