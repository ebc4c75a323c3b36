''' <summary>
''' Relays capacity parameter reads and writes, each keyed by a request name and an integer item, to
''' ObjInner from the cWrapper base and returns its integer code directly. The getter forwards its
''' ByRef Value, so the inner result comes back to the caller. The methods are private, reachable
''' only through the interface type, and both constructors just pass their argument to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_SteelUCompService
    Inherits cWrapper(Of cBDRS_EUROCODE_SteelUCompService)
    Implements cBDRS_EUROCODE_SteelUCompService

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompService.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SteelUCompService.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
