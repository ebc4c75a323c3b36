Imports System.Reflection
Imports Xunit
Imports ZENLELIX.ExtendedTemplates

' The cable-stayed bridge template as the program opens it (TemplatesStart): the form on the host's
' process and units; OK writes the template's model into the (stand-in) program through the API.
Public Class BridgeTemplateTests

    Private Shared Function NewHost(Optional ByVal units As String = "kip_ft_F") As HostApp
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS " & units & vbLf)
        Return HostApp.Start(file)
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal onEvent As String)
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Enters a box, types text and leaves it, as the user does.</summary>
    Private Shared Sub Enter(ByVal f As Form, ByVal box As String, ByVal text As String)
        Dim b = Ctl(Of TextBox)(f, box)
        Raise(b, "OnEnter")
        b.Text = text
        Raise(b, "OnLeave")
        Raise(b, "OnLostFocus")
    End Sub

    Private Shared Function Open(ByVal app As HostApp) As fCableStayedMain2Towers
        Dim f = TemplatesStart.CableStayedForm(app)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Presses OK; returns the model the template exported (as the form built it).</summary>
    Private Shared Function PressOK(ByVal f As fCableStayedMain2Towers) As cSapModel
        Ctl(Of Button)(f, "cmdOK").PerformClick()
        Application.DoEvents()
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Return f.GetModelForSAP()
    End Function

    Private Shared Function LengthX(ByVal m As HostModel) As Double
        Return m.Joints.Max(Function(j) j.X) - m.Joints.Min(Function(j) j.X)
    End Function

    ''' <summary>The program's model holds what the template exported, object for object.</summary>
    Private Shared Sub AssertWritten(ByVal expected As cSapModel, ByVal m As HostModel)
        Assert.Equal(expected.Frames.Count, m.Frames.Count)
        Assert.Equal(expected.Cables.Count, TemplateData.Of(m).Cables.Count)
        Assert.Equal(expected.Areas.Count, FoundationData.Of(m).Areas.Count)
        Assert.Equal(expected.Restraints.Count, FoundationData.Of(m).Restraints.Count)
    End Sub

    <Fact>
    Public Sub DefaultBridgeIsWrittenIntoTheProgram()
        Dim app = NewHost()
        Dim expected = PressOK(Open(app))
        AssertWritten(expected, app.Model)
        Assert.Equal(516, app.Model.Frames.Count)
        Assert.Equal(80, TemplateData.Of(app.Model).Cables.Count)
        Assert.Equal(1474, FoundationData.Of(app.Model).Areas.Count)
        ' each diamond pylon's cross beam ends at its beam height, below the legs' knee joints
        Assert.Equal(2349, app.Model.Joints.Count)
        ' spans 500 + 1000 + 500 ft, with the approach piers' footings reaching past both ends
        Assert.Equal(2033.34, LengthX(app.Model), 2)
    End Sub

    ''' <summary>Each cable goes out with a cable section that the program holds, of the template's material.</summary>
    <Fact>
    Public Sub CablesCarryADefinedCableSection()
        Dim app = NewHost()
        Dim expected = PressOK(Open(app))
        Dim t = TemplateData.Of(app.Model)
        Assert.Equal(expected.Cables.Count, t.Cables.Count)
        For Each c In t.Cables
            Assert.True(t.CableProps.ContainsKey(c.Prop), c.Prop)
        Next
        For Each p As cSAPCableProp In expected.CableProps
            Assert.Equal(p.MatProp.Name, t.CableProps(p.Name).Key)
            Assert.Equal(Math.PI * p.T3 ^ 2 / 4, t.CableProps(p.Name).Value, 6)
        Next
    End Sub

    ''' <summary>Picking the Fan pattern puts the pylon anchors in the top 5% of the pylon height (Harp: the top 15% on the default diamond pylon).</summary>
    <Fact>
    Public Sub FanPatternAnchorsTheCablesNearThePylonTop()
        Dim app = NewHost()
        Dim f = Open(app)
        Dim pattern = Ctl(Of ComboBox)(f, "cboCablePattern")
        Raise(pattern, "OnEnter")
        pattern.SelectedIndex = StayCablePatternTypes.Fan
        Dim h = CDbl(Ctl(Of TextBox)(f, "txtPylonH").Text)
        PressOK(f)
        Dim tops = TemplateData.Of(app.Model).Cables.Select(Function(c) Math.Max(app.Model.FindJoint(c.PointI).Z, app.Model.FindJoint(c.PointJ).Z)).ToList
        Assert.Equal(0.05 * h, tops.Max - tops.Min, 1)
    End Sub

    <Fact>
    Public Sub ChangedSpansGiveTheLongerBridge()
        Dim app = NewHost()
        Dim f = Open(app)
        Enter(f, "txtL1", "600")
        Enter(f, "txtLc", "1400")
        Enter(f, "txtL2", "700")
        Dim expected = PressOK(f)
        AssertWritten(expected, app.Model)
        Assert.Equal(2700 + 33.34, LengthX(app.Model), 2)
    End Sub

    ''' <summary>With edited spans and a pattern picked, the deck takes the new cable sets: its shells end at the new bridge end and hold each cable's deck anchor.</summary>
    <Fact>
    Public Sub DeckFollowsTheCablesOfEditedSpans()
        Dim app = NewHost()
        Dim f = Open(app)
        Enter(f, "txtL1", "400")
        Enter(f, "txtLc", "870")
        Dim pattern = Ctl(Of ComboBox)(f, "cboCablePattern")
        Raise(pattern, "OnEnter")
        pattern.SelectedIndex = StayCablePatternTypes.Fan
        PressOK(f)
        Dim m = app.Model, fd = FoundationData.Of(m)
        Dim deck = fd.Groups.Where(Function(g) g.Key.StartsWith("Deck ")).SelectMany(Function(g) g.Value).ToList
        Dim shellJoints = fd.Areas.Where(Function(a) deck.Contains("Area " & a.Name)).SelectMany(Function(a) a.Joints).Select(Function(n) m.FindJoint(n)).ToList
        Assert.Equal(400 + 870 + 500, shellJoints.Max(Function(j) j.X), 6)
        For Each c In TemplateData.Of(m).Cables
            Assert.Contains({m.FindJoint(c.PointI), m.FindJoint(c.PointJ)}.OrderBy(Function(j) j.Z).First, shellJoints)
        Next
    End Sub

    Private Shared Function Bridge(ByVal f As fCableStayedMain2Towers) As cCableStayedBridgeTwoTowrs
        Return DirectCast(GetType(fCableStayedMain2Towers).GetField("m_Bridge", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), cCableStayedBridgeTwoTowrs)
    End Function

    ''' <summary>A span set cut to one cable (as in the component details) gives that cable at the set's start distances, not at NaN.</summary>
    <Fact>
    Public Sub SpanSetOfOneCableLiesAtItsStart()
        Dim f = Open(NewHost())
        Dim cableSet = Bridge(f).CableSetPier1
        cableSet.MainSpanSet.NCables = 1
        Dim model As New cSapModel With {.CableProps = New cSAPCableProps}
        model.AddStandardMaterials()
        Dim cables = cableSet.MainSpanSet.GetCableObjects(New sSAPMeshOptions, model).Cast(Of cSAPCable).ToList
        Assert.NotEmpty(cables)
        For Each c In cables
            For Each v In {c.Pt1.X, c.Pt1.Y, c.Pt1.Z, c.Pt2.X, c.Pt2.Y, c.Pt2.Z}
                Assert.False(Double.IsNaN(v) OrElse Double.IsInfinity(v))
            Next
        Next
        f.Close()
    End Sub

    ''' <summary>The component details edit a clone of the bridge: its cable diameters are its own, so Cancel leaves the form's bridge as it was.</summary>
    <Fact>
    Public Sub CloneOfTheBridgeHasItsOwnCableDiameters()
        Dim f = Open(NewHost())
        Dim before = Bridge(f).CableSetPier1.MainSpanSet.Diameters.Data(1)
        Dim copy = DirectCast(Bridge(f).Clone, cCableStayedBridgeTwoTowrs)
        copy.CableSetPier1.MainSpanSet.Diameters.Data(1) = before * 3
        Assert.Equal(before, Bridge(f).CableSetPier1.MainSpanSet.Diameters.Data(1))
        f.Close()
    End Sub

    ''' <summary>Closes the program's message box (titled title) once it shows; returns the timer doing so.</summary>
    Private Shared Function CloseMessageBox(ByVal title As String) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each w As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If w.Text = title Then w.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub SpanThatIsNoNumberIsRefusedAndTheLastValueKept()
        Dim f = Open(NewHost())
        Dim before = Ctl(Of TextBox)(f, "txtL1").Text
        Using CloseMessageBox("Invalid Value")
            Enter(f, "txtL1", "12x")
        End Using
        Assert.Equal(before, Ctl(Of TextBox)(f, "txtL1").Text)
        f.Close()
    End Sub
    ''' <summary>The form's buttons open the parametric view, the model view (without the renderer) and the component details.</summary>
    <Fact>
    Public Sub ViewsOpenFromTheForm()
        Dim f = Open(NewHost())
        For Each pair In {Tuple.Create("cmdParamDef", "Parametric View"), Tuple.Create("cmdModel", "Model View"), Tuple.Create("cmdComponents", "Component Details")}
            Dim shown As Boolean = False
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each w As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If w.Text = pair.Item2 Then shown = True : w.Close()
                                   Next
                               End Sub
            t.Start()
            Ctl(Of Button)(f, pair.Item1).PerformClick()
            t.Dispose()
            Assert.True(shown, pair.Item2)
        Next
        f.Close()
    End Sub

    ''' <summary>Component details edits a clone of the bridge: edits to the clone (Cancel), also to a pile group's soil zones, leave the bridge as it was, and the clone's deck follows the clone's cable sets.</summary>
    <Fact>
    Public Sub EditingACloneLeavesTheBridgeAsItWas()
        Open(NewHost()).Close()
        Dim bridge As New cCableStayedBridgeTwoTowrs
        bridge.InitializeDefaultTemplate()
        Dim copy = DirectCast(bridge.Clone, cCableStayedBridgeTwoTowrs)
        Dim x = bridge.Deck.CLPath.Points(1).X
        copy.Deck.CLPath.Points(1).X = x + 5
        Assert.Equal(x, bridge.Deck.CLPath.Points(1).X)
        Assert.Same(copy.CableSetPier1, copy.Deck.StartStays)
        Dim pile = DirectCast(bridge.PylonFtngs1(0), cPileGroup)
        Dim th = pile.SoilData.Layers(0).Thickness
        DirectCast(copy.PylonFtngs1(0), cPileGroup).SoilData.Layers(0).Thickness = th + 1
        Assert.Equal(th, pile.SoilData.Layers(0).Thickness)
    End Sub

    ''' <summary>Test model 7 (listed as Model 5) gives both A-frame pylons legs 600 in deep at the bottom and the top (50 ft here).</summary>
    <Fact>
    Public Sub TestModel7SetsTheTopLegDepthOfItsPylons()
        Open(NewHost()).Close()
        Dim bridge As New cCableStayedBridgeTwoTowrs With {.ActiveModel = eTestModels.Model7}
        bridge.InitializeModel()
        bridge.InitializeDefaultTemplate()
        bridge.UpdateTestModels()
        For Each p In {bridge.Pylon1, bridge.Pylon2}.Cast(Of cPylonAFrame)
            Assert.Equal(50.0, p.XSDepthTop, 6)
        Next
    End Sub

    ''' <summary>A cloned pylon has a foundation list of its own, and a cloned cable pattern stays on its side.</summary>
    <Fact>
    Public Sub ClonedPylonAndPatternAreTheirOwn()
        Open(NewHost()).Close()
        Dim pylon As New cPylon
        DirectCast(pylon.Clone, cPylon).Foundation.Add(New cFootingFixed)
        Assert.Empty(pylon.Foundation)
        Dim pattern As New cStayCablePattern With {.Location = eLeftRight.Right}
        Assert.Equal(eLeftRight.Right, DirectCast(pattern.Clone, cStayCablePattern).Location)
    End Sub

    ''' <summary>New pylons take one height in every length unit: 100 m (4008 in, 334 ft) above the deck; an H-frame's upper beam at 3204 in (80 m), above its lower one.</summary>
    <Fact>
    Public Sub NewPylonHeightsAgreeAcrossUnits()
        Open(NewHost("kN_m_C")).Close()
        Assert.Equal(100.0, New cPylon().HeightAboveDeck, 6)
        Open(NewHost()).Close()
        Assert.Equal(334.0, New cPylon().HeightAboveDeck, 6)
        Assert.Equal(267.0, New cPylonHFrame().BeamTopHeight, 6)
    End Sub

    ''' <summary>The diamond pylon's analysis cross beam lies at the beam height H3 that the drawing uses, on the lower legs.</summary>
    <Fact>
    Public Sub DiamondCrossBeamLiesAtItsBeamHeight()
        Dim f = Open(NewHost())
        Dim pylon = DirectCast(Bridge(f).Pylon1, cPylonDiamondFrame)
        pylon.BeamBotHeight = pylon.BotHeight / 2
        Dim model As New cSapModel With {.FrameProps = New cSAPFrameProps}
        model.AddStandardMaterials()
        Dim beam = pylon.GetFrameObjects(New sSAPMeshOptions, model).Cast(Of cSAPFrame).Last
        Assert.Equal(pylon.Z0 + pylon.BotHeight / 2, beam.Pt1.Z, 6)
        Assert.Equal((pylon.WidthBot + pylon.WidthMid) / 2, Math.Abs(beam.Pt2.Y - beam.Pt1.Y), 6)
        f.Close()
    End Sub

    ''' <summary>A deck made without a centreline meshes to nothing instead of failing.</summary>
    <Fact>
    Public Sub DeckWithoutCentrelineMeshesToNothing()
        Assert.Equal(0, New cBridgeDeck().GetGeometicMesh(New ZENLELIX.CSINABase32.cDisplaySettingsPiping).Count)
    End Sub
End Class
