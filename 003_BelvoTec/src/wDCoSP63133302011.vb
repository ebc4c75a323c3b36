''' <summary>
''' Forwards the four preference and overwrite methods of one concrete design-code interface to the
''' inner object kept by the cWrapper base, returning the inner integer status as is.
''' </summary>
Friend Class wDCoSP63133302011
    Inherits cWrapper(Of cDCoSP63133302011)
    Implements cDCoSP63133302011

    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoSP63133302011.GetOverwrite
        GetOverwrite = ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoSP63133302011.GetPreference
        GetPreference = ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoSP63133302011.SetOverwrite
        SetOverwrite = ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoSP63133302011.SetPreference
        SetPreference = ObjInner.SetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' The wrapped object and version are handed to the cWrapper base, from which every method
    ''' above reads ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
