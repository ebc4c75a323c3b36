''' <summary>
''' Forwards the capacity-parameter get and set calls to ObjInner, which comes from the cWrapper
''' base, passing every argument through unchanged and returning the inner Integer as is. Because
''' Value in GetCapacityParam is passed ByRef into the inner call, whatever the inner object writes
''' to it reaches the caller.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxFlex
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxFlex)

    Implements cBDRS_AA_S_02_CBoxFlex


    Public Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxFlex.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxFlex.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
