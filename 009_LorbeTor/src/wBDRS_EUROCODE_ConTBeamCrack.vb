''' <summary>
''' Forwards each capacity parameter get and set, addressed by a request name and an integer item,
''' to ObjInner from the cWrapper base, returning the integer code the inner call produces. Value in
''' the getter is handed on by reference, so the inner write reaches the caller. Both constructors
''' do nothing beyond calling the base.
''' </summary>
Friend Class wBDRS_EUROCODE_ConTBeamCrack
    Inherits cWrapper(Of cBDRS_EUROCODE_ConTBeamCrack)
    Implements cBDRS_EUROCODE_ConTBeamCrack

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamCrack.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_ConTBeamCrack.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
