''' <summary>
''' Forwards capacity and demand parameter reads and writes to the inner object from the cWrapper
''' base. Each method passes its arguments straight through and returns the inner Integer status
''' untouched, with no checks and no state of its own.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxPrin
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxPrin)
    Implements cBDRS_AA_S_02_CBoxPrin
    ''' <summary>
    ''' Being Private, this is reachable only through a cBDRS_AA_S_02_CBoxPrin reference, and the
    ''' ByRef Value is filled by ObjInner.
    ''' </summary>
    Private Function GetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function
    ''' <summary>
    ''' This is the capacity form with DemandName added; both names are handed on without any
    ''' validation.
    ''' </summary>
    Private Function GetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Private Function SetCapacityParam(ByVal RequestName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function
    Private Function SetDemandParam(ByVal RequestName As String, ByVal DemandName As String, ByVal Item As Integer, ByVal Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
