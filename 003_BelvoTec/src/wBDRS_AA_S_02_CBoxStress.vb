''' <summary>
''' Forwards the capacity and demand parameter calls to ObjInner from the cWrapper base and returns
''' its Integer result unchanged. The demand methods carry an extra DemandName between RequestName
''' and Item, in the same order the inner calls take them. Both getters pass their ByRef Value
''' directly to the inner call, so the inner write reaches the caller. The constructor just hands
''' objInner and version to the base class. Nothing here validates input, so all checking is left to
''' the inner object.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxStress
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxStress)

    Implements cBDRS_AA_S_02_CBoxStress


    Public Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxStress.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
