''' <summary>
''' Forwards overwrite and preference getters and setters unchanged to the inner object from the
''' cWrapper base, returning its Integer status as is. The class keeps no state of its own.
''' </summary>
Friend Class wDCoAASHTO_12
    Inherits cWrapper(Of cDCoAASHTO_12)
    Implements cDCoAASHTO_12
    ''' <summary>
    ''' Two outputs come back through ByRef: the Double in Value and the Boolean in ProgDet, both
    ''' written by ObjInner.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoAASHTO_12.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    ''' <summary>
    ''' Omitting ItemType at this signature yields eItemType.Objects, and the value is always passed
    ''' on explicitly.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoAASHTO_12.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoAASHTO_12.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoAASHTO_12.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
