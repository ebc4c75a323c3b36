''' <summary>
''' Routes numeric and text capacity parameters, each addressed by a request name and an integer
''' item, to ObjInner from the cWrapper base and returns whatever integer code the inner call gives.
''' The two getters pass their ByRef Value straight through, so the caller sees what the inner
''' object writes, while the setters pass values by value. Nothing is checked or caught here, so
''' inner exceptions reach the caller. The methods are private interface implementations reached
''' only through the interface type, and both constructors leave all setup to the base.
''' </summary>
Friend Class wBDRS_EUROCODE_CBox2Shr
    Inherits cWrapper(Of cBDRS_EUROCODE_CBox2Shr)
    Implements cBDRS_EUROCODE_CBox2Shr

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Shr.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_EUROCODE_CBox2Shr.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_CBox2Shr.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_EUROCODE_CBox2Shr.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
