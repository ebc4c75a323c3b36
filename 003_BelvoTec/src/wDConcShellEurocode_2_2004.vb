''' <summary>
''' Forwards shell-design preferences and overwrites for one code to the inner object. Unlike the
''' preference methods, the two overwrite methods first call CheckVersionMethod and, when it reports
''' True, return -99 without touching the inner object.
''' </summary>
Friend Class wDConcShellEurocode_2_2004
    Inherits cWrapper(Of cDConcShellEurocode_2_2004)
    Implements cDConcShellEurocode_2_2004

    Private Function GetPreference(Item As Integer, ByRef Value As Double) As Integer Implements cDConcShellEurocode_2_2004.GetPreference
        GetPreference = ObjInner.GetPreference(Item, Value)
    End Function

    Private Function SetPreference(Item As Integer, Value As Double) As Integer Implements cDConcShellEurocode_2_2004.SetPreference
        SetPreference = ObjInner.SetPreference(Item, Value)
    End Function

    Private Function GetOverwrite(Name As String, Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDConcShellEurocode_2_2004.GetOverwrite
        ' The gate must come before the inner call; if the check were moved below it, the inner
        ' GetOverwrite would run even when -99 is to be returned.
        If CheckVersionMethod(2.005, 2.005, 2.005, 0, 0) Then Return -99
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function SetOverwrite(Name As String, Item As Integer, Value As Double, Optional ItemType As eItemType = eItemType.Objects) As Integer Implements cDConcShellEurocode_2_2004.SetOverwrite
        If CheckVersionMethod(2.005, 2.005, 2.005, 0, 0) Then Return -99
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
