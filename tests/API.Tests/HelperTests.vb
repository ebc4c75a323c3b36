Imports Xunit

''' <summary>
''' Helper's error paths that run here: a ProgID that names no program (its _PATH variable names a
''' missing file, so the registry is asked and finds nothing; no running object has it), and a path
''' with no program.
''' </summary>
Public Class HelperTests
    Private Const ProgID As String = "NoSuch.Program"
    Private Shared ReadOnly Missing As String = IO.Path.Combine(IO.Path.GetTempPath(), "no-such-dir", "NoSuch.exe")

    <Fact>
    Public Sub UnknownProgIDGivesNothing()
        Environment.SetEnvironmentVariable("NoSuch_Program_PATH", Missing)
        Try
            Dim h021 As SAP2000v20.cHelper = New SAP2000v20.Helper
            Dim h003 As BelvoTec.cHelper = New BelvoTec.Helper
            Dim h009 As LorbeTor.cHelper = New LorbeTor.Helper
            Assert.Null(h021.CreateObjectProgID(ProgID))
            Assert.Null(h003.CreateObjectProgID(ProgID))
            Assert.Null(h009.CreateObjectProgID(ProgID))
            ' no running program is registered under it either
            Assert.Null(h021.GetObject(ProgID))
            Assert.Null(h003.GetObject(ProgID))
        Finally
            Environment.SetEnvironmentVariable("NoSuch_Program_PATH", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub MissingPath()
        ' the bridge API checks the path first and starts nothing
        Dim h003 As BelvoTec.cHelper = New BelvoTec.Helper
        Assert.Null(h003.CreateObject(Missing))
        ' the other two try to start it: the start fails with the file not found
        Dim h021 As SAP2000v20.cHelper = New SAP2000v20.Helper
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Function() h021.CreateObject(Missing))
        Dim h009 As LorbeTor.cHelper = New LorbeTor.Helper
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Function() h009.CreateObject(Missing))
    End Sub
End Class
