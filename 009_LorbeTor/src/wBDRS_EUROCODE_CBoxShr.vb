''' <summary>
''' Delegates numeric and string capacity parameters, each keyed by a request name and an integer
''' item, to ObjInner from the cWrapper base and returns the inner integer code without change. Both
''' getters pass their ByRef Value through, so what the inner object stores is what the caller
''' reads; the setters pass by value. No argument is validated and no exception is caught here. All
''' four methods are private interface implementations, callable only through the interface, and
''' both constructors simply call the base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBoxShr
    Inherits cWrapper(Of cBDRS_EUROCODE_CBoxShr)
    Implements cBDRS_EUROCODE_CBoxShr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxShr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_CBoxShr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBoxShr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_CBoxShr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
