Imports System.Reflection
Imports ExternalEntityManager
Imports Xunit
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The entity manager (013) on its own: the factory file it cannot find, and an entity whose
' factory is not loaded, saved with the model and read back.
Public Class ManagerTests

    ''' <summary>
    ''' Each test gets its own host, started from a new temporary model file whose only content is a
    ''' units line.
    ''' </summary>
    Private Shared Function NewHost() As HostApp
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS kN_m_C" & vbLf)
        Return HostApp.Start(file)
    End Function

    <Fact>
    Public Sub MissingFactoryDllIsReportedAndNotLoaded()
        Dim app = NewHost()
        ' The folder is named by a fresh GUID and is never created, so the factory file at this
        ' path cannot be found.
        Dim missing = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "ExEnt_Foundations.dll")
        ' LoadFactory is not public, so reflection reaches it. The third argument starts as
        ' Nothing and is read back from args after the call, where reflection leaves any value
        ' passed back by reference.
        Dim loadFactory = GetType(cFactoryManagement).GetMethod("LoadFactory", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim args As Object() = {missing, "cEntityFactory", Nothing, app.SapModel(GetType(BelvoTec.cSapModel)), New FoundationCallback}
        ' While the driver is in scope, the failed load is expected to leave exactly one entry in
        ' driver.Seen.
        Using driver As New FoundationEditorDriver("")
            Assert.False(CBool(loadFactory.Invoke(New cFactoryManagement, args)))
            Assert.Single(driver.Seen)
        End Using
        ' No factory object is handed back when the file is missing.
        Assert.Null(args(2))
    End Sub

    <Fact>
    Public Sub EntityWithoutItsFactoryKeepsItsDataThroughSaveAndOpen()
        ' GlobalFactory is shared state, and clearing it leaves the entity with no loaded factory.
        ' The assembly-wide setting that turns off parallel tests keeps other tests from changing
        ' it meanwhile.
        cFactoryManagement.GlobalFactory = Nothing
        Dim entity As New cEntityWrapper(eEntityType.FoundationProperty, True)
        ' Without a loaded factory, the wrapper is inactive even though it was created with True.
        Assert.False(entity.isActive)
        entity.Name = "F1"
        entity.MyGUID = "g-1"
        entity.FactoryName = "Bridge Foundations"
        entity.FactoryVersion = "1.0"

        ' The entity makes a round trip through an in-memory byte buffer: Write, then Read from
        ' ToArray.
        Dim saved As New cBinaryStreamWrite
        entity.Write(saved)
        Dim reopened As New cEntityWrapper
        reopened.Read(New cBinaryStreamRead(saved.ToArray))

        ' Read back, the entity is still inactive, yet its name, type, GUID and factory name and
        ' version all survive.
        Assert.False(reopened.isActive)
        Assert.Equal("F1", reopened.Name)
        Assert.Equal(eEntityType.FoundationProperty, reopened.EntityType)
        Assert.Equal("g-1", reopened.MyGUID)
        Assert.Equal("Bridge Foundations", reopened.FactoryName)
        Assert.Equal("1.0", reopened.FactoryVersion)
    End Sub

End Class
