''' <summary>
''' Forwards the overwrite and preference calls to ObjInner from the cWrapper base and returns the
''' inner Integer unchanged, with no checks of its own. In GetOverwrite, Value and ProgDet are
''' passed ByRef into the inner call, so both inner writes reach the caller. SetOverwrite passes
''' ItemType on explicitly, defaulting to eItemType.Objects. The constructor only gives objInner and
''' version to the base.
''' </summary>
Friend Class wDCoCSA_A23_3_04
    Inherits cWrapper(Of cDCoCSA_A23_3_04)

    Implements cDCoCSA_A23_3_04


    Public Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoCSA_A23_3_04.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Public Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoCSA_A23_3_04.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Public Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoCSA_A23_3_04.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Public Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoCSA_A23_3_04.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
