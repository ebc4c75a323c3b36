Imports Xunit

''' <summary>
''' The bridge API (003) through its wrappers against the host stand-in: its root hands out its own
''' parts (load patterns and cases) and the analysis API's (frames, points).
''' </summary>
Public Class BelvoTecTests
    <Fact>
    Public Sub AddFrameAndPatternReadThemBack()
        Dim app = Host.HostApp.Start(SAP2000v20Tests.ModelFile())
        ' as Helper.GetObject wraps a running program: with the version the program reports
        Dim inner = app.ApplicationObject(GetType(BelvoTec.cOAPI))
        Dim oapi As BelvoTec.cOAPI = New BelvoTec.wOAPI(inner, DirectCast(inner, BelvoTec.cOAPI).GetOAPIVersionNumber())
        Dim model As BelvoTec.cSapModel = oapi.SapModel

        Dim name As String = ""
        Assert.Equal(0, model.FrameObj.AddByPoint("1", "3", name, "BEAM", "BR1"))
        Dim p1 As String = "", p2 As String = ""
        Assert.Equal(0, model.FrameObj.GetPoints("BR1", p1, p2))
        Assert.Equal({"BR1", "1", "3"}, {name, p1, p2})

        Assert.Equal(0, model.LoadPatterns.Add("WIND", SAP2000v20.eLoadPatternType.Dead))
        Dim n As Integer, names() As String = Nothing
        Assert.Equal(0, model.LoadCases.GetNameList(n, names))
        Assert.Contains("WIND", names)
        Assert.Equal(n, names.Length)
    End Sub

    <Fact>
    Public Sub RootHandsOutItsOwnInterfaces()
        Dim model = Host.HostApp.Start(SAP2000v20Tests.ModelFile()).ClientApplication().SapModel
        Dim name As String = ""
        Assert.Equal(0, model.CableObj.AddByCoord(0, 0, 3, 4, 0, 3, name))
        Assert.NotEqual("", name)
        Assert.Equal(0, model.LinkObj.Count())
        Assert.Equal(0, model.Options.SetDefaultFunctionFolder("/tmp/functions"))
        Dim folder As String = ""
        Assert.Equal(0, model.Options.GetDefaultFunctionFolder(folder))
        Assert.Equal("/tmp/functions", folder)
        Assert.Equal(0, model.DesignSteel.SetCode("AISC 360-16"))
        Dim code As String = ""
        Assert.Equal(0, model.DesignSteel.GetCode(code))
        Assert.Equal("AISC 360-16", code)
        ' a member the host does not serve is named with the interface asked for
        Dim ex = Assert.Throws(Of NotImplementedException)(Function() model.NamedDisplay.Count())
        Assert.Contains("cNamedDisplay.Count", ex.Message)
    End Sub
End Class
