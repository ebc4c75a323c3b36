''' <summary>
''' Forwards the group name-list query for the bridge object named in BridgeObj to the inner object.
''' Names and types come back through parallel ByRef arrays, and the inner status code is returned
''' unchanged.
''' </summary>
Friend Class wBridgeGroup
Inherits cWrapper(Of cBridgeGroup)
Implements cBridgeGroup


    Private Function GetNameList(ByVal BridgeObj As String, ByRef NumberNames As Integer, ByRef MyName As String(), ByRef MyType As Integer()) As Integer Implements cBridgeGroup.GetNameList
        Return ObjInner.GetNameList(BridgeObj, NumberNames, MyName, MyType)
    End Function

    Public Sub New(ByVal objInner As Object, ByVal version As Double)
        MyBase.New(objInner, version)
    End Sub
End Class
