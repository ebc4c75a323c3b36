''' <summary>
''' Forwards the overwrite and preference calls to ObjInner from the cWrapper base and returns the
''' inner Integer unchanged; arguments pass through in the same order without checks. GetOverwrite
''' hands its ByRef Value and ProgDet straight to the inner call, so both inner writes land with the
''' caller. SetOverwrite forwards ItemType explicitly, defaulting to eItemType.Objects. The
''' constructor only passes objInner and version to the base class.
''' </summary>
Friend Class wDCompColEurocode_4_2004
    Inherits cWrapper(Of cDCompColEurocode_4_2004)

    Implements cDCompColEurocode_4_2004


    Public Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCompColEurocode_4_2004.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Public Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDCompColEurocode_4_2004.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    Public Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDCompColEurocode_4_2004.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Public Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDCompColEurocode_4_2004.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
