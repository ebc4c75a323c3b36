''' <summary>
''' Relays capacity parameter reads and writes, each named by a request string and an integer item,
''' to ObjInner from the cWrapper base, giving back its integer code unchanged. The getter forwards
''' its ByRef Value so the inner write reaches the caller. The methods are private, reachable only
''' through the interface, and the constructors just call the base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBox2Str
    Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Str)
    Implements cBDRS_EUROCODE_CBox2Str

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Str.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Str.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
