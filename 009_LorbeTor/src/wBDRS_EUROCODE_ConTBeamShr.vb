''' <summary>
''' Routes numeric and text capacity parameters, each given by a request name and an integer item,
''' to ObjInner from the cWrapper base, returning the inner integer code with no change. Both
''' getters forward their ByRef Value so the inner write is what the caller gets, while the setters
''' pass their value by value. Nothing here checks arguments or catches exceptions, so inner
''' failures surface unchanged. The four methods are private interface implementations reached only
''' through the interface type, and both constructors just hand their argument to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamShr
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamShr)
    Implements cBDRS_EUROCODE_ConTBeamShr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_ConTBeamShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
