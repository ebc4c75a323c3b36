''' <summary>
''' Relays capacity parameter gets and sets, addressed by a request name and an integer item, to
''' ObjInner from the cWrapper base and returns its integer code as given. Value in the getter is
''' passed on by reference, so the inner write comes back to the caller. Both constructors simply
''' call the base.
''' </summary>
Friend Class wBDRS_EUROCODE_ConcSlabStr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConcSlabStr)
    Implements cBDRS_EUROCODE_ConcSlabStr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConcSlabStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
