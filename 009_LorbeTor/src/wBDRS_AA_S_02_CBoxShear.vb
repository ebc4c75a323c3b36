''' <summary>
''' Forwards capacity parameters to the inner object held by the cWrapper base, in two forms: Double
''' values and String values. Each form has a getter and a setter, and every call returns the inner
''' Integer result unchanged.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxShear
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxShear)
    Implements cBDRS_AA_S_02_CBoxShear
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' This is the String counterpart of GetCapacityParam; the ByRef Value ends up holding whatever
    ''' text ObjInner writes back.
    ''' </summary>
    Private Function GetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_S_02_CBoxShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParamString(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As String) As Integer Implements cBDRS_AA_S_02_CBoxShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' The two constructors do nothing beyond handing their argument to the cWrapper base.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
