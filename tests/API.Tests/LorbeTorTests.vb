Imports Xunit

''' <summary>
''' The older bridge API (009) through its wrappers against the host stand-in.
''' </summary>
Public Class LorbeTorTests
    <Fact>
    Public Sub AddFrameReadItBack()
        Dim app = Host.HostApp.Start(SAP2000v20Tests.ModelFile())
        Dim oapi As LorbeTor.cOAPI = New LorbeTor.wOAPI(app.ApplicationObject(GetType(LorbeTor.cOAPI)))
        Dim model As LorbeTor.cSapModel = oapi.SapModel

        Dim name As String = ""
        Assert.Equal(0, model.FrameObj.AddByCoord(0, 0, 0, 0, 5, 0, name))
        Dim p1 As String = "", p2 As String = ""
        Assert.Equal(0, model.FrameObj.GetPoints(name, p1, p2))
        Dim x, y, z As Double
        Assert.Equal(0, model.PointObj.GetCoordCartesian(p2, x, y, z))
        Assert.Equal({"1", "0", "5", "0"}, {p1, CStr(x), CStr(y), CStr(z)})
    End Sub

    <Fact>
    Public Sub FailedLoadOfAPlainNameStaysAFileNotFound()
        ' 009's and 021's wrappers add their assembly-resolve handlers, which see a name without a comma.
        Dim app = Host.HostApp.Start(SAP2000v20Tests.ModelFile())
        Dim older As LorbeTor.cOAPI = New LorbeTor.wOAPI(app.ApplicationObject(GetType(LorbeTor.cOAPI)))
        Dim sap = app.ClientApplication(GetType(SAP2000v20.cOAPI))
        Assert.Throws(Of IO.FileNotFoundException)(Sub() Reflection.Assembly.Load("NoSuchLibrary"))
    End Sub
End Class
