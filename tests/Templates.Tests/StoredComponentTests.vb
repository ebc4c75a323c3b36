Imports System.Reflection
Imports Xunit
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ExtendedTemplates

''' <summary>A bridge component saved to a stream and loaded again keeps its edited data and gives the same frames and shells.</summary>
Public Class StoredComponentTests

    Private Shared Function Reloaded(Of T As cBridgeComponent)(ByVal c As T) As T
        Dim w As New cBinaryStreamWrite
        w.Write("c", c)
        Dim back As T = Nothing
        Dim r As New cBinaryStreamRead(w.ToArray)
        r.Read("c", back)
        Return back
    End Function

    ''' <summary>Scales each size that the component's own class declares, as an edit in its grid would.</summary>
    Private Shared Function Edited(Of T As cBridgeComponent)(ByVal c As T) As T
        For Each p In c.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Where(Function(q) q.PropertyType Is GetType(Double) AndAlso q.CanWrite)
            p.SetValue(c, CDbl(p.GetValue(c)) * 1.25)
        Next
        Return c
    End Function

    ''' <summary>The component's frames (ends and section sizes) and its shell count, as the template exports them.</summary>
    Private Shared Function Frames(ByVal c As cBridgeComponent) As String
        Dim model As New cSapModel With {.FrameProps = New cSAPFrameProps, .CableProps = New cSAPCableProps, .AreaProps = New cSAPAreaProps}
        model.AddStandardMaterials()
        Return c.GetShellObjects(New sSAPMeshOptions, model).Count & ":" & String.Join(";", c.GetFrameObjects(New sSAPMeshOptions, model).Cast(Of cSAPFrame).Select(
            Function(f) String.Join(",", f.Pt1.X, f.Pt1.Y, f.Pt1.Z, f.Pt2.X, f.Pt2.Y, f.Pt2.Z, f.StartXs.TotalD, f.StartXs.TotalB, f.EndXs.TotalD)))
    End Function

    ''' <summary>Opens the template form on a host, as the program does, so the units are set.</summary>
    Private Shared Sub OpenTemplate()
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "UNITS kip_ft_F" & vbLf)
        Dim f = TemplatesStart.CableStayedForm(HostApp.Start(file))
        f.Show()
        Application.DoEvents()
        f.Close()
    End Sub

    Private Shared Function DefaultBridge() As cCableStayedBridgeTwoTowrs
        OpenTemplate()
        Dim bridge As New cCableStayedBridgeTwoTowrs
        bridge.InitializeDefaultTemplate()
        Return bridge
    End Function

    <Fact>
    Public Sub PiersKeepTheirSizesAndFrames()
        OpenTemplate()
        Dim pier As New cPierCircularSolid With {.TotalHeight = 30, .XSDiaBot = 4, .XSDiaTop = 3}
        Assert.Equal(3.0, Reloaded(pier).XSDiaTop)
        For Each p As cBridgePier In {pier, Edited(New cPierCircularHollow), Edited(New cPierRectSolid), Edited(New cPierRectHollow)}
            Assert.Equal(Frames(p), Frames(Reloaded(p)))
        Next
    End Sub

    <Fact>
    Public Sub PylonsKeepTheirFrames()
        OpenTemplate()
        For Each pylon As cPylon In {New cPylonAFrame, New cPylonHFrame, New cPylonDiamondFrame, New cPylonSingle}
            ' a pylon of the bridge stands on two foundations, which its leg setters move
            pylon.Foundation = New List(Of cFoundation) From {Nothing, Nothing}
            Edited(pylon).HeightAboveDeck = 120
            Assert.Equal(Frames(pylon), Frames(Reloaded(pylon)))
        Next
    End Sub

    <Fact>
    Public Sub FoundationsKeepTheirDataAndFrames()
        OpenTemplate()
        Dim footing = Edited(New cFooting With {.LengthLx = 30, .TotalThickness = 4})
        Dim fixedFooting As New cFootingFixed
        fixedFooting.Dir3.QuickData = ePipeSuppDOFQuickTypes.Free
        Dim pile = Edited(New cPileGroup With {.NPilesX = 3, .TotalThickness = 7})
        pile.SoilData.Layers(0).KVal = 7
        Assert.Equal(footing.HKs, Reloaded(footing).HKs)
        Assert.Equal(ePipeSuppDOFQuickTypes.Free, Reloaded(fixedFooting).Dir3.QuickData)
        Assert.Equal(7.0, Reloaded(pile).SoilData.Layers(0).KVal)
        For Each f As cFoundation In {footing, pile}
            Assert.Equal(Frames(f), Frames(Reloaded(f)))
        Next
    End Sub

    <Fact>
    Public Sub DecksAndCableSetKeepTheirDataAndFrames()
        Dim bridge = DefaultBridge()
        Dim cables = bridge.CableSetPier1
        cables.MainSpanSet.NCables = 7
        cables.Material = "Cable"
        Dim backSet = Reloaded(cables)
        Assert.Equal(7, backSet.MainSpanSet.NCables)
        Assert.Equal(cables.MainSpanSet.Diameters.Data, backSet.MainSpanSet.Diameters.Data)
        Assert.Equal(cables.MainSpanSet.EndDistX, backSet.MainSpanSet.EndDistX)
        Assert.Equal("Cable", backSet.Material)
        For Each deck As cBridgeDeck In {Edited(bridge.Deck), Edited(New cSingleCellBoxDeck With {.CLPath = bridge.Deck.CLPath})}
            ' the stays' anchor lines come from the bridge's pylons, which a lone deck does not hold
            deck.StartStays = New cStayCablePatternSet
            deck.EndStays = New cStayCablePatternSet
            deck.Width *= 1.25
            Assert.Equal(Frames(deck), Frames(Reloaded(deck)))
        Next
    End Sub
End Class
