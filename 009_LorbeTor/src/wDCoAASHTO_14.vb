''' <summary>
''' Each overwrite and preference call is handed to the inner object from the cWrapper base with its
''' arguments intact, and the inner Integer status is returned unchanged.
''' </summary>
Friend Class wDCoAASHTO_14
    Inherits cWrapper(Of cDCoAASHTO_14)
    Implements cDCoAASHTO_14
    ''' <summary>
    ''' ObjInner writes both ByRef outputs, Value and ProgDet, so the caller reads them after the
    ''' call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoAASHTO_14.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    ''' <summary>
    ''' ItemType defaults to eItemType.Objects when omitted here, and it is always sent on to
    ''' ObjInner explicitly.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoAASHTO_14.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoAASHTO_14.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoAASHTO_14.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
