''' <summary>
''' Forwards GetNameList for one bridge object to ObjInner; NumberNames, MyName and MyType come back
''' ByRef from the inner call, and its integer result is returned unchanged.
''' </summary>
Friend Class wBridgeGroup
    Inherits cWrapper(Of LorbeTor.cBridgeGroup)
    Implements LorbeTor.cBridgeGroup
    Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName() As String, ByRef MyType() As Integer) As Integer Implements LorbeTor.cBridgeGroup.GetNameList
        GetNameList = ObjInner.GetNameList(BridgeObj, NumberNames, MyName, MyType)
    End Function
    Public Sub New(ByVal objInner As Object)
        MyBase.New(objInner)
    End Sub
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub
End Class
