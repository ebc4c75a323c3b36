''' <summary>
''' Wraps the inner design-code object for concrete preferences and overwrites. Each of the four
''' interface methods forwards its arguments to ObjInner and hands back the inner integer result,
''' with no version gate in between.
''' </summary>
Friend Class wDCoEurocode_2_2004
    Inherits cWrapper(Of cDCoEurocode_2_2004)
    Implements cDCoEurocode_2_2004

    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoEurocode_2_2004.GetOverwrite
        GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoEurocode_2_2004.GetPreference
        GetPreference = ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' ItemType is forwarded as received, so when the caller omits it the Objects default is what
    ''' reaches the inner call.
    ''' </summary>
    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoEurocode_2_2004.SetOverwrite
        SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoEurocode_2_2004.SetPreference
        SetPreference = ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
