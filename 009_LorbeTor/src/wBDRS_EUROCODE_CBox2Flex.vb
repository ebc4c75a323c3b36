''' <summary>
''' Forwards capacity parameter gets and sets, addressed by a request name and an integer item, to
''' ObjInner from the cWrapper base, returning the inner integer code as is. Value in the getter is
''' passed on by reference so the inner result reaches the caller. Both constructors defer to the
''' base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBox2Flex
    Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Flex)
    Implements cBDRS_EUROCODE_CBox2Flex

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Flex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Flex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
