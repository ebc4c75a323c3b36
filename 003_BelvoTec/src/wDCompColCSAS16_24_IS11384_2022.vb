''' <summary>
''' Two wrappers of the same shape, one per interface. Each forwards preference calls keyed by Item
''' and per-name overwrite calls to its inner object, with results unchanged.
''' </summary>
Friend Class wDCompColCSAS16_24
    Inherits cWrapper(Of cDCompColCSAS16_24)
    Implements cDCompColCSAS16_24


    ''' <summary>
    ''' Value and ProgDet both come back through ByRef from the inner call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCompColCSAS16_24.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    ''' <summary>
    ''' Preferences take no name, unlike overwrites, which are set per Name.
    ''' </summary>
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCompColCSAS16_24.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' When the caller omits ItemType, eItemType.Objects is passed on explicitly, so the inner
    ''' object always receives one.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCompColCSAS16_24.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCompColCSAS16_24.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class

''' <summary>
''' Same forwarding as wDCompColCSAS16_24, against its own interface.
''' </summary>
Friend Class wDCompColIS11384_2022
    Inherits cWrapper(Of cDCompColIS11384_2022)
    Implements cDCompColIS11384_2022


    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCompColIS11384_2022.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function

    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCompColIS11384_2022.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function

    ''' <summary>
    ''' Same ItemType default as above; the wrapper itself does not look at Name or Item.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCompColIS11384_2022.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function

    ''' <summary>
    ''' Item selects the preference; any range check belongs to the inner object.
    ''' </summary>
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCompColIS11384_2022.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub

End Class
