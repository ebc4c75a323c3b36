''' <summary>
''' Passes preference and overwrite reads and writes for one concrete design code through to the
''' inner object kept by the cWrapper base. It returns the inner integer result unchanged and
''' applies no version check to any member.
''' </summary>
Friend Class wDCoCSA_A23_3_19
    Inherits cWrapper(Of cDCoCSA_A23_3_19)
    Implements cDCoCSA_A23_3_19

    ''' <summary>
    ''' Value and ProgDet are forwarded ByRef, so whatever the inner call stores in them comes back
    ''' to the caller.
    ''' </summary>
    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoCSA_A23_3_19.GetOverwrite
        GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoCSA_A23_3_19.GetPreference
        GetPreference = ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoCSA_A23_3_19.SetOverwrite
        SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoCSA_A23_3_19.SetPreference
        SetPreference = ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
