''' <summary>
''' Forwards capacity parameters, keyed by a request name and an integer item, and demand
''' parameters, which add a demand name between those two, to ObjInner from the cWrapper base. Each
''' method returns the inner integer code as is, and both getters pass their ByRef Value straight on
''' so the inner write reaches the caller. No argument is checked and no exception is caught here,
''' so inner failures surface unchanged. The four methods are private interface implementations,
''' reachable only through the interface type, and both constructors simply pass their argument to
''' the base.
''' </summary>
Friend Class wBDRS_EUROCODE_SICmpCnstNS
    Inherits cWrapper(Of cBDRS_EUROCODE_SICmpCnstNS)
    Implements cBDRS_EUROCODE_SICmpCnstNS

    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_EUROCODE_SICmpCnstNS.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
