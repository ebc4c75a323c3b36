''' <summary>
''' Forwards overwrite and preference reads and writes to the inner object from the cWrapper base,
''' with arguments passed as given. Each inner Integer status is returned unchanged, and no local
''' state is held.
''' </summary>
Friend Class wDCoACI318_11
    Inherits cWrapper(Of cDCoACI318_11)
    Implements cDCoACI318_11
    ''' <summary>
    ''' Both ByRef outputs, Value and ProgDet, are filled by ObjInner within one call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoACI318_11.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoACI318_11.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    ''' <summary>
    ''' If ItemType is omitted here it is eItemType.Objects, and it is always forwarded explicitly
    ''' to ObjInner.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoACI318_11.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoACI318_11.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
