''' <summary>
''' Exposes preference and overwrite access for one concrete design code by forwarding every call to
''' the inner object from the cWrapper base. Results and ByRef outputs pass back unchanged, and
''' nothing here checks the version.
''' </summary>
Friend Class wDCoIndian_IRC_112_2020
    Inherits cWrapper(Of cDCoIndian_IRC_112_2020)
    Implements cDCoIndian_IRC_112_2020

    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoIndian_IRC_112_2020.GetOverwrite
        GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Value is ByRef on both sides, so the preference the inner call writes lands directly in the
    ''' caller's variable.
    ''' </summary>
    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoIndian_IRC_112_2020.GetPreference
        GetPreference = ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoIndian_IRC_112_2020.SetOverwrite
        SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoIndian_IRC_112_2020.SetPreference
        SetPreference = ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
