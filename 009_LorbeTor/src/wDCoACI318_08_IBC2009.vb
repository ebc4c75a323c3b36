''' <summary>
''' Exposes overwrite and preference access by forwarding every call, with its arguments untouched,
''' to the inner object from the cWrapper base. Each inner Integer status is returned as is, and no
''' local state is kept.
''' </summary>
Friend Class wDCoACI318_08_IBC2009
    Inherits cWrapper(Of cDCoACI318_08_IBC2009)
    Implements cDCoACI318_08_IBC2009
    ''' <summary>
    ''' Value and ProgDet are both ByRef, so the single call returns the number and the Boolean flag
    ''' that ObjInner sets.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoACI318_08_IBC2009.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoACI318_08_IBC2009.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    ''' <summary>
    ''' ItemType is always passed on explicitly; a caller that omits it at this signature gets
    ''' eItemType.Objects.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoACI318_08_IBC2009.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoACI318_08_IBC2009.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
