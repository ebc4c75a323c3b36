''' <summary>
''' Delegates numeric and string capacity parameters, each keyed by a request name and an integer
''' item, to ObjInner from the cWrapper base, returning whatever integer code the inner call gives.
''' The two getters pass their ByRef Value straight through, so the caller sees the inner write; the
''' setters pass values by value. No argument is checked or exception caught here, so inner errors
''' reach the caller unchanged. All four methods are private interface implementations reachable
''' only through the interface, and both constructors defer entirely to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_PCCompShr
    Inherits cWrapper(Of cBDRS_EUROCODE_PCCompShr)
    Implements cBDRS_EUROCODE_PCCompShr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_PCCompShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_PCCompShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_PCCompShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
