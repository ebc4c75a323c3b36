''' <summary>
''' Forwards the overwrite and preference calls to ObjInner from the cWrapper base and returns the
''' inner Integer without change. GetOverwrite passes Value and ProgDet ByRef into the inner call,
''' so both outputs reach the caller. SetOverwrite always sends ItemType on, and uses
''' eItemType.Objects when the caller leaves it out. The constructor only passes objInner and
''' version to the base class.
''' </summary>
Friend Class wDCoACI318_19
    Inherits cWrapper(Of cDCoACI318_19)

    Implements cDCoACI318_19


    Public Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoACI318_19.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Public Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCoACI318_19.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Public Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoACI318_19.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Public Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCoACI318_19.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
