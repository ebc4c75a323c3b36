Imports BriviNor.Core
Imports ExternalEntityManager
Imports Xunit
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity

' The bridge-foundation path as the program runs it: factory loaded from the program's folder,
' entities made through cEntityWrapper, saved with the model, edited in the template editor and
' placed in the (stand-in) model. The factory is global, as in the program.
Public Class FoundationTests

    ' One program, one model: the library binds its materials to the first model it is given.
    Private Shared ReadOnly Host As HostApp = StartHost()

    Private Shared Function StartHost() As HostApp
        ' The model file holds only a units line, kN_m_C.
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS kN_m_C" & vbLf)
        Return HostApp.Start(file)
    End Function

    Private Shared Function SapModelOf(ByVal app As HostApp) As BelvoTec.cSapModel
        Return DirectCast(app.SapModel(GetType(BelvoTec.cSapModel)), BelvoTec.cSapModel)
    End Function

    Private Shared Sub LoadFactory(ByVal app As HostApp)
        ' A new callback is passed on each load; the factory test shows the global factory then
        ' holds the callback it was given.
        Assert.True(cFactoryManagement.LoadGlobalFactory(SapModelOf(app), New FoundationCallback))
    End Sub

    ''' <summary>The entity's own saved text (its Save bytes).</summary>
    Private Shared Function EntityText(ByVal entity As iEntityBase) As String
        Dim version As String = Nothing
        Dim bytes As Byte() = Nothing
        ' Save returns the version and the bytes through ByRef arguments, and the bytes are
        ' decoded as UTF-8 so they can be compared as text.
        entity.Save(version, bytes)
        Return Text.Encoding.UTF8.GetString(bytes)
    End Function

    <Fact>
    Public Sub FactoryLoadsFromTheProgramFolder()
        Dim app = Host
        Dim callback As New FoundationCallback
        Assert.True(cFactoryManagement.LoadGlobalFactory(SapModelOf(app), callback))
        Assert.Equal("ExEnt_Foundations.cEntityFactory", cFactoryManagement.GlobalFactory.GetType().FullName)
        Assert.Same(callback, cFactoryManagement.GlobalFactory.Callback)
    End Sub

    <Fact>
    Public Sub PropertySavedWithTheModelReadsBackTheSameTemplate()
        LoadFactory(Host)
        Dim prop As New cEntityWrapper(eEntityType.FoundationProperty, False)
        ' The wrapper is active once the factory has made an entity for this type; compare the
        ' unknown type below, which leaves it inactive.
        Assert.True(prop.isActive)
        Dim template As New PilePier With {.NPilesX = 3, .PileLength = 17.5}
        ' The template is stored as the entity's TemplateProperty through
        ' ToBridgeFoundationProperty.
        DirectCast(prop.myEntity, ExEnt_Foundations.CBridgeFoundationProperty).TemplateProperty = template.ToBridgeFoundationProperty()
        prop.Name = "PP1"

        Dim saved As New cBinaryStreamWrite
        ' The wrapper is written to a binary stream, and a new wrapper is read from its bytes, as
        ' when a model is saved and opened again.
        prop.Write(saved)
        Dim reopened As New cEntityWrapper(eEntityType.FoundationProperty, False)
        reopened.Read(New cBinaryStreamRead(saved.ToArray))

        Assert.True(reopened.isActive)
        Assert.Equal("PP1", reopened.Name)
        ' SharedEntityFactory.From rebuilds a template from the reopened property; here it must
        ' come back as a PilePier.
        Dim back = DirectCast(ExEnt_Foundations.SharedEntityFactory.From(DirectCast(reopened.myEntity, ExEnt_Foundations.CBridgeFoundationProperty)), PilePier)
        Assert.Equal(3, back.NPilesX)
        Assert.Equal(17.5, back.PileLength)
        ' The saved text of both entities must match exactly.
        Assert.Equal(EntityText(prop.myEntity), EntityText(reopened.myEntity))
    End Sub

    <Fact>
    Public Sub HostPlacesAPilePierFoundationWithSpringsAndSupports()
        Dim app = Host
        Dim log As IO.StringWriter = Nothing
        Assert.Equal(0, RunOnBlankModel("Pile Pier", log))

        Dim found = FoundationData.Of(app.Model)
        Dim template As New PilePier
        ' The pile count comes from a default PilePier, NPilesX times NPilesY.
        Dim piles = template.NPilesX * template.NPilesY
        Assert.NotEmpty(app.Model.Frames)
        ' every pile frame has its soil springs, and every pile tip its support
        Assert.True(found.FrameSprings.Count >= piles, log.ToString)
        ' Each pile tip must hold either a restraint or a joint spring, and the two together must
        ' equal the pile count.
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
        ' The template is set in the initializer, before Show runs. Using disposes the form even
        ' when an assert fails.
        Using form As New TemplatePropertiesForm With {.BridgePierData = DirectCast(Activator.CreateInstance(templateType), BridgePierFrame)}
            form.Show()
            ' DoEvents lets the form's load and paint messages run before it is checked.
            Application.DoEvents()
            Assert.True(form.Visible)
            Assert.NotNull(form.BridgePierData)
            form.Close()
        End Using
    End Sub

    ''' <summary>The host's job run on a blank model (File > New, then OK in each dialog): its answer and log.</summary>
    Private Shared Function RunOnBlankModel(ByVal template As String, Optional ByRef log As IO.StringWriter = Nothing) As Integer
        ' Every test shares the one Host, so NewBlank clears its model before each job.
        SapModelOf(Host).File.NewBlank()
        log = New IO.StringWriter
        Return FoundationsJob.Run(Host, template, log)
    End Function

    <Fact>
    Public Sub PileGroupOnItsDefaultsIsPlacedWithItsPileMaterial()
        Assert.Equal(0, RunOnBlankModel("Pile Group"))
        ' Sections whose names start with FOUND_CIRC are taken as the pile sections.
        Dim piles = FoundationData.Of(Host.Model).Sections.Values.Where(Function(s) s.Name.StartsWith("FOUND_CIRC"))
        Assert.NotEmpty(piles)
        Assert.All(piles, Sub(s) Assert.Equal("4000Psi", s.Material))
    End Sub

    ''' <summary>Below the first joint the soil zones are equally thick, the last one ending at the pile tip.</summary>
    <Fact>
    Public Sub PilePierSoilZonesEndAtThePileTip()
        Assert.Equal(0, RunOnBlankModel("Pile Pier"))
        ' Joints below z = 0 are grouped by their X and Y. Key makes the anonymous type compare by
        ' value, so joints at the same plan position fall into one group.
        For Each pile In Host.Model.Joints.Where(Function(j) j.Z < 0).GroupBy(Function(j) New With {Key j.X, Key j.Y})
            ' Sorted from the highest joint down, so the last one is the lowest.
            Dim z = pile.Select(Function(j) j.Z).OrderByDescending(Function(v) v).ToList
            ' The lowest joint must sit at minus the default pile length.
            Assert.Equal(-New PilePier().PileLength, z.Last, 6)
            ' Every gap must equal the first. Joints at -1, -5, -9 and -13, for example, have
            ' three gaps of 4.
            For i = 2 To z.Count - 1
                Assert.Equal(z(0) - z(1), z(i - 1) - z(i), 6)
            Next
        Next
    End Sub

    <Fact>
    Public Sub EveryFootingShellHasItsSectionAndSprings()
        Assert.Equal(0, RunOnBlankModel("Isolated Footing"))
        Dim found = FoundationData.Of(Host.Model)
        Assert.NotEmpty(found.Areas)
        Assert.All(found.Areas, Sub(a)
                                    ' Each area's Prop must be a known shell section, and some
                                    ' area spring must name the area.
                                    Assert.True(found.ShellSections.ContainsKey(a.Prop), a.Name)
                                    Assert.Contains(found.AreaSprings, Function(k) k.Item = a.Name)
                                End Sub)
    End Sub

    <Fact>
    Public Sub EachTieFrameKeepsItsOwnSection()
        Assert.Equal(0, RunOnBlankModel("Pile Group"))
        Dim found = FoundationData.Of(Host.Model)
        ' the X ties are as deep as the cap, the Y ties half as deep
        Dim ties = Host.Model.Frames.Where(Function(f) f.Section.StartsWith("FOUND_RECT")).Select(Function(f) found.Sections(f.Section).T3).ToList
        Assert.Equal(4, ties.Count)
        ' This relies on the order of Frames: the first two ties are taken as the X ties and the
        ' last two as the Y ties.
        Assert.Equal(ties(0), ties(1))
        Assert.Equal(ties(0) / 2, ties(2))
        Assert.Equal(ties(0) / 2, ties(3))
    End Sub

    <Fact>
    Public Sub PileShaftBaseFrameIsOnItsNonPrismaticSection()
        Assert.Equal(0, RunOnBlankModel("Pile Shaft"))
        Dim found = FoundationData.Of(Host.Model)
        ' Every frame's section must exist in the model's sections.
        Assert.All(Host.Model.Frames, Sub(f) Assert.True(found.Sections.ContainsKey(f.Section), f.Name & " on " & f.Section))
        ' the base frame (the last) runs from the pile diameter to the base diameter
        Dim base = found.Sections(Host.Model.Frames.Last.Section)
        ' PropType is converted to the SAP2000 enum before it is compared with Variable.
        Assert.Equal(SAP2000v20.eFramePropType.Variable, CType(base.PropType, SAP2000v20.eFramePropType))
        Dim shaft As New Shaft
        ' The first segment's start and end sections must have T3 equal to the default shaft's
        ' pile diameter and base diameter.
        Assert.Equal({shaft.PileDiameter, shaft.PileBaseDiameter}, {found.Sections(base.StartSec(0)).T3, found.Sections(base.EndSec(0)).T3})
    End Sub

    <Fact>
    Public Sub FoundationThatCannotBePlacedGivesTheJobsErrorCode()
        Dim log As IO.StringWriter = Nothing
        ' OK in the template list with no template picked
        Assert.Equal(5, RunOnBlankModel("", log))
        ' The log must name the failed step.
        Assert.Contains("ApplyToSapModel failed", log.ToString)
    End Sub

    <Fact>
    Public Sub HostPrintsEachItemWritten()
        Dim log As IO.StringWriter = Nothing
        Assert.Equal(0, RunOnBlankModel("Pile Pier", log))
        ' Splitting on both LF and CR with RemoveEmptyEntries means CRLF line ends leave no empty
        ' lines.
        Dim lines = log.ToString.Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
        Dim found = FoundationData.Of(Host.Model)
        For Each j In Host.Model.Joints
            ' Each joint needs a log line that matches exactly, with its coordinates written in G6
            ' format.
            Assert.Contains(String.Format("Joint {0}: {1:G6}, {2:G6}, {3:G6}", j.Name, j.X, j.Y, j.Z), lines)
        Next
        For Each f In Host.Model.Frames
            ' A frame line only has to begin with this text; more may follow.
            Assert.Contains(lines, Function(l) l.StartsWith(String.Format("Frame {0}: {1} - {2}, section {3}", f.Name, f.PointI, f.PointJ, f.Section)))
        Next
        Assert.Equal(found.FrameSprings.Count, lines.Count(Function(l) l.StartsWith("Frame spring ")))
        ' Restraints and joint springs are counted together, as they are in the pile pier test.
        Assert.Equal(found.Restraints.Count + found.JointSprings.Count, lines.Count(Function(l) l.StartsWith("Restraint ") OrElse l.StartsWith("Joint spring ")))
    End Sub

    <Fact>
    Public Sub GroupHoldsFramesAndShellsOfTheSameName()
        Assert.Equal(0, RunOnBlankModel("Isolated Footing"))
        Dim found = FoundationData.Of(Host.Model)
        ' The first frame that has the same name as an area is taken.
        Dim frame = Host.Model.Frames.First(Function(f) found.Areas.Exists(Function(a) a.Name = f.Name)).Name
        ' Some group must hold both the Frame entry and the Area entry of that name.
        Assert.Contains(found.Groups.Values, Function(g) g.Contains("Frame " & frame) AndAlso g.Contains("Area " & frame))
    End Sub

    <Fact>
    Public Sub PileGroupReadsBackWhatItWrites()
        AppHandler.InitializeApplication()
        Dim group As New PileGroup("PG1", "F-GUID", 2.0, 1.5, 1.25, 0.75, "P-GUID", 0.9, 21.0, 3, 4, 3.5, 2.5, New FoundationSpring(-1, -1, -1, -1, 0, 0), 1.0, 5000.0, 7, Nothing)
        Dim mem As New IO.MemoryStream
        Dim out As New cXMLStream(mem, OpenMode.Output)
        group.AddToXMLStream(out, "PileGroup", "")
        ' WriterFlush pushes buffered output into the memory stream before its bytes are taken.
        out.WriterFlush()
        Dim back As New PileGroup
        back.ExtractFromXMLStream(New cXMLStream(New IO.MemoryStream(mem.ToArray), OpenMode.Input), "/PileGroup")
        Assert.Equal("PG1", back.Name)
        ' Each named public field is read through reflection and compared between the group that
        ' was written and the one read back.
        For Each field In {"FootingMaterialGUID", "Thickness", "OverhangX", "OverhangY", "MaximumMeshSize", "PileMaterialGUID", "PileDiameter", "PileLength", "NPilesX", "NPilesY", "PileSpacingX", "PileSpacingY", "SoilCover", "AverageKs", "NKZones", "LengthLx", "LengthLy"}
            Dim f = GetType(PileGroup).GetField(field)
            Assert.Equal(f.GetValue(group), f.GetValue(back))
        Next
    End Sub

    ''' <summary>A template given every value of its property, written and read back: its property's saved text.</summary>
    <Theory>
    <InlineData(GetType(IsolatedFooting))>
    <InlineData(GetType(PileCap))>
    <InlineData(GetType(CombinedFooting))>
    <InlineData(GetType(PilePier))>
    <InlineData(GetType(Shaft))>
    <InlineData(GetType(PileBatter))>
    Public Sub TemplateReadsBackWhatItWrites(ByVal templateType As Type)
        AppHandler.InitializeApplication()
        ' Every value of the property is set, including two soil layers.
        Dim given As New BridgeFoundationProperty With {.FootingMaterialGUID = "F-GUID", .PileMaterialGUID = "P-GUID", .FootingLeftCantilever = 1.25, .FootingRightCantilever = 1.75,
            .FootingLx = 5.5, .FootingLy = 4.5, .FootingTh = 1.2, .MaximumMeshSize = 0.6, .OverhangX = 0.8, .OverhangY = 0.9, .PileDiameter = 0.7, .PileLength = 18.0,
            .NPilesX = 3, .NPilesY = 4, .PileSpacingX = 2.5, .PileSpacingY = 3.5, .PileBatterAngleX = 8.0, .PileBatterAngleY = 6.0, .PileBaseDiameter = 1.4,
            .PileBaseLength = 2.0, .PileWallThickness = 0.2, .ShaftIsHollow = True, .Spring = New FoundationSpring(1, 2, 3, 4, 5, 6), .SoilCover = 2.25, .AverageKs = 5000.0,
            .NKZones = 2, .SoilData = New cSoilDataForK With {.Layers = New List(Of cSoilKVal) From {New cSoilKVal(1.5, 4000.0, 0.2), New cSoilKVal(3.0, 7000.0, 0.3)}}}
        Dim template = DirectCast(Activator.CreateInstance(templateType), BridgePierFrame)
        template.FromBridgeFoundationProperty(given)
        Dim mem As New IO.MemoryStream
        Dim out As New cXMLStream(mem, OpenMode.Output)
        template.AddToXMLStream(out, "Template", "")
        out.WriterFlush()
        Dim back = DirectCast(Activator.CreateInstance(templateType), BridgePierFrame)
        Dim input As New cXMLStream(New IO.MemoryStream(mem.ToArray), OpenMode.Input)
        input.ReadNextLine() : input.ReadNextLine() ' the model's reader takes the header and the start tag
        back.ExtractFromXMLStream(input, "/Template")
        ' Both templates are compared through the saved XML text of their property, so every saved
        ' value is compared at once.
        Dim saved = Function(p As BridgeFoundationProperty)
                        Dim m As New IO.MemoryStream
                        Dim s As New cXMLStream(m, OpenMode.Output)
                        p.Save(s, "")
                        s.WriterFlush()
                        Return Text.Encoding.UTF8.GetString(m.ToArray)
                    End Function
        Assert.Equal(saved(template.ToBridgeFoundationProperty), saved(back.ToBridgeFoundationProperty))
    End Sub

    ''' <summary>A copy of soil data keeps the quick-start settings that it was made from.</summary>
    <Fact>
    Public Sub SoilDataCopyKeepsItsQuickStartSettings()
        AppHandler.InitializeApplication()
        ' Four layers and a total depth of 10, which is 4 x 2.5, must survive Clone.
        Dim copy = New cSoilDataForK(4, 2.5, 5000.0, 0.2).Clone
        Assert.Equal(4, copy.SoilProperties.NoLayers)
        Assert.Equal(10.0, copy.SoilProperties.TotalDepth, 9)
    End Sub

    Private Class Bounded : Inherits cSubProperyObject
        ''' <summary>
        ''' Above must be greater than 2, while AtLeast may equal 2.
        ''' </summary>
        <cUnit(cDisplayUnit.eType.NoUnit, MinimumValueCheck:=cUnitAttribute.eCheckMin.MustBeGt, MinimumValue:=2)>
        Public Property Above As Double
        <cUnit(cDisplayUnit.eType.NoUnit, MinimumValueCheck:=cUnitAttribute.eCheckMin.MustBeGtOrEq, MinimumValue:=2)>
        Public Property AtLeast As Double
    End Class

    ''' <summary>A value at the minimum is raised where it must be greater and kept where it may be equal.</summary>
    <Fact>
    Public Sub ValueAtTheMinimumIsCheckedByItsOwnRule()
        AppHandler.InitializeApplication()
        Dim b As New Bounded
        ' A value of 2 is raised to 3 where it must be greater, and kept at 2 where it may be
        ' equal.
        Assert.Equal(3.0, b.GetValidatedDoubleValue("Above", 2.0), 9)
        Assert.Equal(2.0, b.GetValidatedDoubleValue("AtLeast", 2.0), 9)
    End Sub

    <Fact>
    Public Sub EditorShowsCategoriesWithoutTheirSortSuffix()
        AppHandler.InitializeApplication()
        Using form As New TemplatePropertiesForm With {.BridgePierData = New PileBatter}
            form.Show()
            Application.DoEvents()
            ' Controls.Find searches nested controls, and Single fails unless exactly one pgMain
            ' exists.
            Dim grid = DirectCast(form.Controls.Find("pgMain", True).Single, PropertyGrid)
            Dim root = grid.SelectedGridItem
            ' The loop climbs from the selected item to the root, whose children are the
            ' categories.
            While root.Parent IsNot Nothing
                root = root.Parent
            End While
            Dim categories = root.GridItems.Cast(Of GridItem).Where(Function(g) g.GridItemType = GridItemType.Category).Select(Function(g) g.Label).ToList
            Assert.Contains("Pile Group", categories)
            ' No category label may contain a backslash.
            Assert.DoesNotContain(categories, Function(c) c.Contains("\"))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UnknownEntityTypeLeavesTheWrapperInactive()
        LoadFactory(Host)
        ' The factory makes no entity for this type.
        Assert.Null(cFactoryManagement.GlobalFactory.GetNew(eEntityType.BridgeBentProperty))
        Dim w As New cEntityWrapper(eEntityType.BridgeBentProperty, False)
        Assert.False(w.isActive)
        ' The wrapper stays inactive but still reports the type it was asked for.
        Assert.Equal(eEntityType.BridgeBentProperty, w.EntityType)
    End Sub

    ''' <summary>A rotational spring is shown and taken back in moment per radian, not force per length.</summary>
    <Fact>
    Public Sub SpringFormConvertsRotationalStiffnessAsMomentPerRadian()
        AppHandler.InitializeApplication()
        ' The present units are shared across tests, so they are saved here and restored in
        ' Finally.
        Dim units = ZENLELIX.NAUtil.Common.xApp.PresentUnits
        ZENLELIX.NAUtil.Common.xApp.PresentUnits = New cUnits(cUnits.eLength.mm, cUnits.eForce.kN, cUnits.eTemperature.C)
        ' The unit factors are recalculated after the present units change and again after they
        ' are restored.
        ZENLELIX.NAUtil.Common.xApp.WorkUnits.CalculateUnitsFactors()
        Try
            ' From the asserts below, the third value is Dz and the fourth is Rx.
            Using form As New FoundationSpringForm With {.Spring = New FoundationSpring(-1, -1, 1000, 2, 0, 0)}
                form.Show()
                ' Dz = 1000 is shown as 1, while Rx = 2 is shown as 2000 in kN-mm/rad. The factor
                ' of 1000 runs the opposite way for the two kinds of stiffness.
                Assert.Equal(xApp.FloatTxt(1), form.Controls.Find("numU3", True)(0).Text)
                Assert.Equal(xApp.FloatTxt(2000), form.Controls.Find("numR1", True)(0).Text)
                Assert.EndsWith("kN-mm/rad", form.Controls.Find("Label14", True)(0).Text)
                form.Controls.Find("numR1", True)(0).Text = "3000"
                DirectCast(form.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                ' Typing 3000 kN-mm/rad stores 3, and Dz keeps its 1000.
                Assert.Equal(3.0, form.Spring.Rx, 9)
                Assert.Equal(1000.0, form.Spring.Dz, 9)
            End Using
        Finally
            ZENLELIX.NAUtil.Common.xApp.PresentUnits = units
            ZENLELIX.NAUtil.Common.xApp.WorkUnits.CalculateUnitsFactors()
        End Try
    End Sub

End Class
