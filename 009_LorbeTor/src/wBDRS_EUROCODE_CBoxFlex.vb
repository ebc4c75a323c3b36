''' <summary>
''' Sends capacity parameter reads and writes, keyed by a request name and an integer item, on to
''' ObjInner from the cWrapper base, returning its integer result as given. The getter's ByRef Value
''' goes straight through so the caller receives the inner write. Both constructors only pass their
''' argument to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBoxFlex
    Inherits cWrapper(Of cBDRS_EUROCODE_CBoxFlex)
    Implements cBDRS_EUROCODE_CBoxFlex

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
