Imports System.Reflection
Imports BriviNor.Core
Imports ExternalEntityManager
Imports Xunit
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity

' The bridge-foundation path as the program runs it: factory loaded from the program's folder,
' entities made through cEntityWrapper, saved with the model, edited in the template editor and
' placed in the (stand-in) model. The factory is global, as in the program.
Public Class FoundationTests

    Private Shared Function NewHost() As HostApp
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS kN_m_C" & vbLf)
        Return HostApp.Start(file)
    End Function

    Private Shared Function SapModelOf(ByVal app As HostApp) As BelvoTec.cSapModel
        Return DirectCast(app.SapModel(GetType(BelvoTec.cSapModel)), BelvoTec.cSapModel)
    End Function

    Private Shared Sub LoadFactory(ByVal app As HostApp)
        Assert.True(cFactoryManagement.LoadGlobalFactory(SapModelOf(app), New FoundationCallback))
    End Sub

    ''' <summary>The entity's own saved text (its Save bytes).</summary>
    Private Shared Function EntityText(ByVal entity As iEntityBase) As String
        Dim version As String = Nothing
        Dim bytes As Byte() = Nothing
        entity.Save(version, bytes)
        Return Text.Encoding.UTF8.GetString(bytes)
    End Function

    <Fact>
    Public Sub FactoryLoadsFromTheProgramFolder()
        Dim app = NewHost()
        Dim callback As New FoundationCallback
        Assert.True(cFactoryManagement.LoadGlobalFactory(SapModelOf(app), callback))
        Assert.Equal("ExEnt_Foundations.cEntityFactory", cFactoryManagement.GlobalFactory.GetType().FullName)
        Assert.Same(callback, cFactoryManagement.GlobalFactory.Callback)
    End Sub

    <Fact>
    Public Sub PropertySavedWithTheModelReadsBackTheSameTemplate()
        LoadFactory(NewHost())
        Dim prop As New cEntityWrapper(eEntityType.FoundationProperty, False)
        Assert.True(prop.isActive)
        Dim template As New PilePier With {.NPilesX = 3, .PileLength = 17.5}
        DirectCast(prop.myEntity, ExEnt_Foundations.CBridgeFoundationProperty).TemplateProperty = template.ToBridgeFoundationProperty()
        prop.Name = "PP1"

        Dim saved As New cBinaryStreamWrite
        prop.Write(saved)
        Dim reopened As New cEntityWrapper(eEntityType.FoundationProperty, False)
        reopened.Read(New cBinaryStreamRead(saved.ToArray))

        Assert.True(reopened.isActive)
        Assert.Equal("PP1", reopened.Name)
        Dim back = DirectCast(ExEnt_Foundations.SharedEntityFactory.From(DirectCast(reopened.myEntity, ExEnt_Foundations.CBridgeFoundationProperty)), PilePier)
        Assert.Equal(3, back.NPilesX)
        Assert.Equal(17.5, back.PileLength)
        Assert.Equal(EntityText(prop.myEntity), EntityText(reopened.myEntity))
    End Sub

    <Fact>
    Public Sub HostPlacesAPilePierFoundationWithSpringsAndSupports()
        Dim app = NewHost()
        Dim log As New IO.StringWriter
        Assert.Equal(0, FoundationsJob.Run(app, "Pile Pier", log))

        Dim found = FoundationData.Of(app.Model)
        Dim template As New PilePier
        Dim piles = template.NPilesX * template.NPilesY
        Assert.NotEmpty(app.Model.Frames)
        ' every pile frame has its soil springs, and every pile tip its support
        Assert.True(found.FrameSprings.Count >= piles, log.ToString)
        Assert.Equal(piles, found.Restraints.Count + found.JointSprings.Count)
    End Sub

    <Theory>
    <InlineData(GetType(IsolatedFooting))>
    <InlineData(GetType(CombinedFooting))>
    <InlineData(GetType(PileCap))>
    <InlineData(GetType(PileBatter))>
    <InlineData(GetType(PilePier))>
    <InlineData(GetType(Shaft))>
    Public Sub EditorOpensOnEachTemplate(ByVal templateType As Type)
        AppHandler.InitializeApplication()
        Using form As New TemplatePropertiesForm With {.BridgePierData = DirectCast(Activator.CreateInstance(templateType), BridgePierFrame)}
            form.Show()
            Application.DoEvents()
            Assert.True(form.Visible)
            Assert.NotNull(form.BridgePierData)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnknownEntityTypeLeavesTheWrapperInactive()
        LoadFactory(NewHost())
        Assert.Null(cFactoryManagement.GlobalFactory.GetNew(eEntityType.BridgeBentProperty))
        Dim w As New cEntityWrapper(eEntityType.BridgeBentProperty, False)
        Assert.False(w.isActive)
        Assert.Equal(eEntityType.BridgeBentProperty, w.EntityType)
    End Sub

    <Fact>
    Public Sub MissingFactoryDllIsReportedAndNotLoaded()
        Dim app = NewHost()
        Dim missing = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "ExEnt_Foundations.dll")
        Dim loadFactory = GetType(cFactoryManagement).GetMethod("LoadFactory", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim args As Object() = {missing, "cEntityFactory", Nothing, SapModelOf(app), New FoundationCallback}
        Using driver As New FoundationEditorDriver("")
            Assert.False(CBool(loadFactory.Invoke(New cFactoryManagement, args)))
            Assert.Single(driver.Seen)
        End Using
        Assert.Null(args(2))
    End Sub

End Class
