''' <summary>
''' Forwards capacity and demand parameter reads and writes for this check to the inner object from
''' the cWrapper base. Each inner Integer status is returned untouched, and the class keeps no state
''' of its own.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxStress
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxStress)
    Implements cBDRS_AA_S_02_CBoxStress
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' RequestName, DemandName and Item pass straight through, and Value is ByRef and filled in by
    ''' ObjInner.
    ''' </summary>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' This mirrors GetDemandParam as a setter. No range or null checks happen here, so any
    ''' rejection shows up only in ObjInner's returned Integer.
    ''' </summary>
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
