''' <summary>
''' Sends capacity parameter reads and writes, keyed by a request name and an integer item, on to
''' ObjInner from the cWrapper base and returns the inner integer code untouched. The getter hands
''' its ByRef Value through so the caller receives the inner value. The methods are private
''' interface implementations, and both constructors simply call the base.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompStr
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompStr)
    Implements cBDRS_EUROCODE_PCCompStr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompStr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompStr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
