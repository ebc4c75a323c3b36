''' <summary>
''' Routes overwrite and preference getters and setters unchanged to the inner object from the
''' cWrapper base. Each inner Integer status comes back as is, and the class stores no state of its
''' own.
''' </summary>
Friend Class wDCoChinese_2002
    Inherits cWrapper(Of cDCoChinese_2002)
    Implements cDCoChinese_2002
    ''' <summary>
    ''' ObjInner writes both ByRef outputs, the Double in Value and the Boolean in ProgDet, in a
    ''' single call.
    ''' </summary>
    Private Function GetOverwrite(ByVal Name As String, ByVal Item As Integer, ByRef Value As Double, ByRef ProgDet As Boolean) As Integer Implements cDCoChinese_2002.GetOverwrite
        Return ObjInner.GetOverwrite(Name, Item, Value, ProgDet)
    End Function
    Private Function GetPreference(ByVal Item As Integer, ByRef Value As Double) As Integer Implements cDCoChinese_2002.GetPreference
        Return ObjInner.GetPreference(Item, Value)
    End Function
    ''' <summary>
    ''' An omitted ItemType becomes eItemType.Objects at this signature, and the value is always
    ''' sent on explicitly.
    ''' </summary>
    Private Function SetOverwrite(ByVal Name As String, ByVal Item As Integer, ByVal Value As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer Implements cDCoChinese_2002.SetOverwrite
        Return ObjInner.SetOverwrite(Name, Item, Value, ItemType)
    End Function
    Private Function SetPreference(ByVal Item As Integer, ByVal Value As Double) As Integer Implements cDCoChinese_2002.SetPreference
        Return ObjInner.SetPreference(Item, Value)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
