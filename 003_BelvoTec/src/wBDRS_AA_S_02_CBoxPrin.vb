''' <summary>
''' Forwards the capacity and demand parameter calls to ObjInner from the cWrapper base. The demand
''' variants also pass DemandName alongside RequestName and Item. Each method returns the inner
''' Integer untouched. The getters hand their ByRef Value straight to the inner call, so the inner
''' object's write lands in the caller's variable. The constructor only passes objInner and version
''' to the base, and nothing here checks or converts values. Any validation or status code therefore
''' comes from the inner object.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxPrin
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxPrin)

    Implements cBDRS_AA_S_02_CBoxPrin


    Public Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function GetDemandParam(RequestName As String, DemandName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.GetDemandParam
        Return ObjInner.GetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function SetDemandParam(RequestName As String, DemandName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxPrin.SetDemandParam
        Return ObjInner.SetDemandParam(RequestName, DemandName, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
