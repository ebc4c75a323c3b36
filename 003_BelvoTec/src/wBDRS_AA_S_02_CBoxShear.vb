''' <summary>
''' Forwards the capacity-parameter calls to ObjInner from the cWrapper base, in Double and String
''' pairs that share the same RequestName and Item arguments. Each method returns the inner Integer
''' unchanged. In both getters the ByRef Value is passed straight into the inner call, so the caller
''' sees whatever the inner object writes. The constructor only hands objInner and version to the
''' base. No checking or conversion happens here, so a String value set here is passed on exactly as
''' supplied.
''' </summary>
Friend Class wBDRS_AA_S_02_CBoxShear
    Inherits cWrapper(Of cBDRS_AA_S_02_CBoxShear)

    Implements cBDRS_AA_S_02_CBoxShear


    Public Function GetCapacityParam(RequestName As String, Item As Integer, ByRef Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxShear.GetCapacityParam
        Return ObjInner.GetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function GetCapacityParamString(RequestName As String, Item As Integer, ByRef Value As String) As Integer Implements cBDRS_AA_S_02_CBoxShear.GetCapacityParamString
        Return ObjInner.GetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Function SetCapacityParam(RequestName As String, Item As Integer, Value As Double) As Integer Implements cBDRS_AA_S_02_CBoxShear.SetCapacityParam
        Return ObjInner.SetCapacityParam(RequestName, Item, Value)
    End Function

    Public Function SetCapacityParamString(RequestName As String, Item As Integer, Value As String) As Integer Implements cBDRS_AA_S_02_CBoxShear.SetCapacityParamString
        Return ObjInner.SetCapacityParamString(RequestName, Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
