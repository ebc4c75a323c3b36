''' <summary>
''' Passes overwrite and preference reads and writes to the inner object from the cWrapper base.
''' Each inner Integer status is returned unchanged, and nothing is stored locally.
''' </summary>
Friend Class wDCoAASHTO_07
    Inherits cWrapper(Of cDCoAASHTO_07)
    Implements cDCoAASHTO_07
    ''' <summary>
    ''' Value and ProgDet are both ByRef, so one call returns the overwrite value together with the
    ''' Boolean flag that ObjInner sets.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoAASHTO_07.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    ''' <summary>
    ''' ItemType is always forwarded explicitly, so ObjInner never uses a default of its own; when
    ''' omitted at this signature it is eItemType.Objects.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoAASHTO_07.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoAASHTO_07.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoAASHTO_07.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
