Imports Xunit
Imports SAP2000v20

''' <summary>
''' The analysis API (021) through its wrappers, against the host stand-in's objects.
''' </summary>
Public Class SAP2000v20Tests
    ''' <summary>
    ''' Other test classes start the host from this path too, which is why it is Friend Shared. It
    ''' points at example.model.txt in the test assembly's base directory, so that file has to be
    ''' copied to the build output.
    ''' </summary>
    Friend Shared Function ModelFile() As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "example.model.txt")
    End Function

    <Fact>
    Public Sub AddFrameReadItBackAndSuperposedResults()
        Dim app = Host.HostApp.Start(ModelFile())
        Dim oapi As cOAPI = New wOAPI(app.ApplicationObject(GetType(cOAPI)))
        Dim model As cSapModel = oapi.SapModel

        Dim name As String = ""
        ' The frame runs from (0,0,3) to (4,0,6). The next asserts expect its start to reuse the
        ' example model's joint "2", and the frame count to become 4, so the file must already
        ' hold that joint and three frames.
        Assert.Equal(0, model.FrameObj.AddByCoord(0, 0, 3, 4, 0, 6, name, "BEAM"))
        Dim p1 As String = "", p2 As String = ""
        Assert.Equal(0, model.FrameObj.GetPoints(name, p1, p2))
        Assert.Equal("2", p1)
        Dim x, y, z As Double
        Assert.Equal(0, model.PointObj.GetCoordCartesian(p2, x, y, z))
        Assert.Equal({4.0, 0.0, 6.0}, {x, y, z})
        Assert.Equal(4, model.FrameObj.Count)

        ' ULS = 1.35 DEAD + 1.5 LIVE, superposed from the unit responses of joint 2
        model.Results.Setup.DeselectAllCasesAndCombosForOutput()
        Assert.Equal(0, model.Results.Setup.SetCaseSelectedForOutput("ULS"))
        Dim n As Integer, obj(), elm(), lc(), st() As String, sn(), u1(), u2(), u3(), r1(), r2(), r3() As Double
        Assert.Equal(0, model.Results.JointDispl("2", eItemTypeElm.ObjectElm, n, obj, elm, lc, st, sn, u1, u2, u3, r1, r2, r3))
        Assert.Equal(1, n)
        Assert.Equal("ULS", lc(0))
        ' 1.35 × 0.0004 + 1.5 × 0.0002 = 0.00084 for u1, and 1.35 × 0.0011 + 1.5 × 0.0006 =
        ' 0.002385 for r2, compared to 12 decimal places.
        Assert.Equal(1.35 * 0.0004 + 1.5 * 0.0002, u1(0), 12)
        Assert.Equal(1.35 * 0.0011 + 1.5 * 0.0006, r2(0), 12)
    End Sub

    <Fact>
    Public Sub FrameForcesAtOtherStationsPerPatternRefused()
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(file, {"JOINT 1 0 0 0", "JOINT 2 6 0 0", "FRAME B1 1 2", "PATTERN DEAD Dead", "PATTERN SNOW Snow",
            "FORCE DEAD B1 0 -4 0 0 0 0 0", "FORCE DEAD B1 6 -4 0 0 0 0 0", "FORCE SNOW B1 0 -1 0 0 0 0 0", "FORCE SNOW B1 3 -1 0 0 0 0 0", "FORCE SNOW B1 6 -1 0 0 0 0 0"})
        Try
            Dim ex = Assert.Throws(Of FormatException)(Function() Host.HostApp.Start(file))
            Assert.Contains("line 9:", ex.Message)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class
