''' <summary>
''' Passes capacity parameter reads and writes, each keyed by a request name and an integer item,
''' straight to ObjInner from the cWrapper base and returns its integer code untouched. The getter
''' hands its ByRef Value on, so what the inner object writes reaches the caller, and both
''' constructors only feed the base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBox2Crack
    Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Crack)
    Implements cBDRS_EUROCODE_CBox2Crack

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Crack.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Crack.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
