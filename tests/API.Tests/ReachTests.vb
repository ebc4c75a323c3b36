Imports Xunit

' One test at a time: Mono's test host was seen to abort when this walk ran beside the other tests.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every wrapper that the three API libraries hold is reached by reading properties, as a client
''' does, from a library's root or from a callback that the program hands a client.
''' </summary>
Public Class ReachTests
    Private Shared Sub Walk(ByVal obj As Object, ByVal iface As Type, ByVal seen As HashSet(Of Type))
        If obj Is Nothing OrElse Not seen.Add(obj.GetType()) Then Return
        For Each p In iface.GetProperties()
            If p.PropertyType.IsInterface AndAlso p.GetIndexParameters().Length = 0 Then Walk(p.GetValue(obj), p.PropertyType, seen)
        Next
    End Sub

    <Fact>
    Public Sub EveryWrapperReachedFromItsRoot()
        Dim app = Host.HostApp.Start(SAP2000v20Tests.ModelFile())
        Dim seen As New HashSet(Of Type)
        For Each oapi In {GetType(SAP2000v20.cOAPI), GetType(BelvoTec.cOAPI), GetType(LorbeTor.cOAPI)}
            Walk(app.ClientApplication(oapi), oapi, seen)
        Next
        For Each callback In {GetType(SAP2000v20.cSchedulerCallBack), GetType(BelvoTec.cSchedulerCallBack), GetType(BelvoTec.cBridgeDesignCallBack), GetType(LorbeTor.cBridgeDesignCallBack)}
            Walk(app.ClientCallBack(callback), callback, seen)
        Next
        For Each asm In {GetType(SAP2000v20.cOAPI).Assembly, GetType(BelvoTec.cOAPI).Assembly, GetType(LorbeTor.cOAPI).Assembly}
            Dim missed = asm.GetTypes().Where(Function(t) t.IsClass AndAlso t.Name.StartsWith("w") AndAlso t.GetInterfaces().Length > 0 AndAlso Not seen.Contains(t)).Select(Function(t) t.FullName).ToList()
            Assert.Empty(missed)
        Next
    End Sub
End Class
