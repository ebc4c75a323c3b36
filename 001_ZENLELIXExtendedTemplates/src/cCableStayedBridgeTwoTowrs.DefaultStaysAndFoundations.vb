' Builds default stay-cable patterns and default foundations for a two-pylon cable-stayed bridge
' model, rebuilds the model after an edit, lists its parts in a tree view and sets the base level
' of each pier. GenDefaultStays resets two stay patterns to ten equal diameters, sets their start
' and end distances along the spans and their heights on the pylons, then attaches deck cable
' paths and pylon centerlines according to the cable plane and pylon type.
' GenDefaultPylonFoundations and GenDefaultPierFoundations clear their foundation lists and
' rebuild them at pylon or pier centerline points, sizing each cap from the deck width or from the
' pylon or pier bottom size. The methods share the pylon, deck and pier fields and the pattern and
' type selectors. UpdateTreeView reads item 0 of each pylon foundation list, so those lists need
' to be filled first, for example by GenDefaultPylonFoundations.
Option Strict Off
Option Explicit On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.MDB
Imports ZENLELIX.NAUtil.Gr3D


Partial Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel

    '//properties
    '--------------------------------------------------------------------------------------------------


    '//members
    '--------------------------------------------------------------------------------------------------

    '//methods
    '--------------------------------------------------------------------------------------------------
    Private Sub GenDefaultStays(inPier1 As cStayCablePattern, inPier2 As cStayCablePattern,
                                inSpanL1 As Double, inSpanL2 As Double, inPlane As StayCablePlanes,
                                isMain As Boolean)


        ' The start of each stay range is set at deckRndFactor times the span length, so a 200
        ' span starts its stays at 30. H3 is reused below, first as a horizontal extent and then
        ' as the start height.
        Dim deckRndFactor As Double = 0.15, H3 As Double

        '-start with resetting the stay cables pattern
        Dim numCables As Integer = 10
        ' VB arrays are declared by upper bound, so diam has 11 slots, 0 to 10. The loop fills
        ' only 1 to 10, so slot 0 keeps its default of 0.
        Dim diam(numCables) As Double
        ' Every cable gets the same default diameter, taken from GetConvertedValue(0.2).
        Dim defaultD As Double = GetConvertedValue(0.2)
        Dim i As Integer
        For i = 1 To numCables
            diam(i) = defaultD
        Next
        ' Both patterns get the same cable count and the same diam array as their diameter data,
        ' so they start out identical before positions are set.
        inPier1.NCables = numCables
        inPier1.Diameters.Data = CType(diam, Array)
        inPier2.NCables = numCables
        inPier2.Diameters.Data = CType(diam, Array)


        '-pylon tie section height (H-2)
        Dim PyPT2H As Double = m_PylonHeight + m_MidHc
        '-angle of ctc's of stay cables @ pylon top in degrees
        Dim topAngTheta As Double = 0.15
        '-Max. angle of ctc's of stay cables @ bottom of Pylon 1 in degrees
        Dim botAngTheta As Double
        ' The bottom factor depends on the cable pattern. Any pattern other than Fan or Harp,
        ' Parallel included, leaves botAngTheta at its Double default of 0.
        Select Case m_CablePattern
            ' "Case = X" and "Case X" are the same test in VB; both forms appear in this file.
            Case = StayCablePatternTypes.Fan
                botAngTheta = 0.05
            Case StayCablePatternTypes.Harp
                botAngTheta = 0.25
        End Select

        '-heights of pylon 1
        Dim Pylon1H1 As Double = m_Pylon1.HeightH1, Pylon1H2 As Double = m_Pylon1.HeightH2
        '-heights of pylon 2
        Dim Pylon2H1 As Double = m_Pylon2.HeightH1, Pylon2H2 As Double = m_Pylon2.HeightH2

        '-set start and end locations in pattern (stay placement along deck span)
        inPier1.StartDistX = deckRndFactor * inSpanL1
        ' Each stay range runs from 15 percent of the span to the full span length. For a 200 span
        ' that is 30 to 200.
        inPier1.EndDistX = inSpanL1
        inPier2.StartDistX = deckRndFactor * inSpanL2
        inPier2.EndDistX = inSpanL2

        ' Both patterns end at 95 percent of m_PylonHeight, so a pylon height of 100 gives an end
        ' height of 95.
        inPier1.EndHeight = 0.95 * m_PylonHeight
        inPier2.EndHeight = 0.95 * m_PylonHeight
        ' This first value of H3 is pier 1's horizontal stay extent. The Select below replaces it
        ' for Fan, Harp and Parallel. For any other pattern this extent is kept and later assigned
        ' as the start height.
        H3 = inPier1.EndDistX - inPier1.StartDistX

        ' Horizontal extent of pier 2's stay range, worked out the same way as H3.
        Dim H4 As Double = inPier2.EndDistX - inPier2.StartDistX

        Select Case m_CablePattern
            Case StayCablePatternTypes.Fan, StayCablePatternTypes.Harp '//fan, harp
                ' PyPT2H minus m_MidHc equals m_PylonHeight, so this is EndHeight minus
                ' m_PylonHeight times botAngTheta. With a height of 100, Fan gives 95 - 5 = 90 and
                ' Harp gives 95 - 25 = 70.
                H3 = inPier1.EndHeight - (PyPT2H - m_MidHc) * botAngTheta
            Case StayCablePatternTypes.Parallel '//parellel
                ' The start height scales with the start distance: StartDistX * EndHeight /
                ' EndDistX. StartDistX is always 0.15 of EndDistX here, so this reduces to 0.15 *
                ' 95 = 14.25 for a pylon height of 100, whatever the span.
                H3 = (inPier1.StartDistX * inPier1.EndHeight) / inPier1.EndDistX
        End Select

        '-height at stay pattern start
        inPier1.StartHeight = H3
        ' Pier 2 takes the start height worked out from pier 1's values, so the two patterns
        ' differ only in their horizontal distances.
        inPier2.StartHeight = H3

        '-add paths into stay cable set
        Select Case inPlane
                '-double plane from left and right edges of the deck
            Case StayCablePlanes.DoublePlane '//doubleplane
                ' In double-plane mode each pattern gets the right deck path first and then the
                ' left one. The vertical lines added below follow the same right-then-left order
                ' where the pylon has two legs.
                inPier1.AddToHPaths(m_Deck.GetRightCablePath)
                inPier1.AddToHPaths(m_Deck.GetLeftCablePath)
                inPier2.AddToHPaths(m_Deck.GetRightCablePath)
                inPier2.AddToHPaths(m_Deck.GetLeftCablePath)
                ' A pylon type not listed here adds no vertical lines, while the two horizontal
                ' paths above are still added.
                Select Case m_PylonType
                    Case = BridgePylonTypes.SingleLeg '//SINGLELEG
                        ' Single-leg, A-frame and diamond pylons add their one mid centerline
                        ' twice. This keeps two vertical lines to match the two deck paths.
                        With CType(m_Pylon1, cPylonSingle)
                            inPier1.AddToVLines(.GetMidCline)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonSingle)
                            inPier2.AddToVLines(.GetMidCline)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                    Case = BridgePylonTypes.HFrame '//HFRAME
                        ' An H-frame gives one leg centerline per deck edge, right then left.
                        ' Within GenDefaultStays it is the only pylon type that also stores the
                        ' pattern on the pylon, as MainCable when isMain is true and as BackCable
                        ' otherwise.
                        With CType(m_Pylon1, cPylonHFrame)
                            inPier1.AddToVLines(.GetRightLegCline)
                            inPier1.AddToVLines(.GetLeftLegCline)
                            If isMain = True Then
                                .MainCable = inPier1
                            Else
                                .BackCable = inPier1
                            End If
                        End With
                        ' Pylon 2 follows the same steps with pier 2's pattern, so a call with
                        ' isMain True fills MainCable on both pylons.
                        With CType(m_Pylon2, cPylonHFrame)
                            inPier2.AddToVLines(.GetRightLegCline)
                            inPier2.AddToVLines(.GetLeftLegCline)
                            If isMain = True Then
                                .MainCable = inPier2
                            Else
                                .BackCable = inPier2
                            End If
                        End With
                    Case = BridgePylonTypes.AFrame '//AFRAME
                        With CType(m_Pylon1, cPylonAFrame)
                            inPier1.AddToVLines(.GetMidCline)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonAFrame)
                            inPier2.AddToVLines(.GetMidCline)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                    Case = BridgePylonTypes.DiamondFrame '//DIAMONDFRAME
                        ' For a diamond pylon with a Harp pattern, H3 is worked out again with
                        ' topAngTheta (0.15) in place of botAngTheta. A height of 100 then gives
                        ' 95 - 15 = 80. Other patterns keep the H3 found earlier.
                        Select Case m_CablePattern
                            Case = StayCablePatternTypes.Harp
                                H3 = inPier1.EndHeight - (PyPT2H - m_MidHc) * topAngTheta
                        End Select
                        ' The start heights are set again here so that the diamond-frame value of
                        ' H3 takes effect on both patterns.
                        inPier1.StartHeight = H3
                        inPier2.StartHeight = H3
                        With CType(m_Pylon1, cPylonDiamondFrame)
                            inPier1.AddToVLines(.GetMidCline)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonDiamondFrame)
                            inPier2.AddToVLines(.GetMidCline)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                End Select
            ' A single plane uses the deck's center cable path, one per pattern, so each pattern
            ' needs only one vertical line.
            Case StayCablePlanes.SinglePlane '//singleplane-center
                inPier1.AddToHPaths(m_Deck.GetCenterCablePath)
                inPier2.AddToHPaths(m_Deck.GetCenterCablePath)
                ' There is no H-frame case in single-plane mode, so an H-frame gets only the
                ' center deck path and no vertical line or MainCable/BackCable link.
                Select Case m_PylonType
                    Case = BridgePylonTypes.SingleLeg '//SINGLELEG
                        With CType(m_Pylon1, cPylonSingle)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonSingle)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                    Case = BridgePylonTypes.AFrame '//AFRAME
                        With CType(m_Pylon1, cPylonAFrame)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonAFrame)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                    Case = BridgePylonTypes.DiamondFrame '//DIAMONDFRAME
                        ' This is the same diamond-frame Harp recalculation as in the double-plane
                        ' branch: EndHeight minus m_PylonHeight times 0.15.
                        Select Case m_CablePattern
                            Case = StayCablePatternTypes.Harp
                                H3 = inPier1.EndHeight - (PyPT2H - m_MidHc) * topAngTheta
                        End Select
                        inPier1.StartHeight = H3
                        inPier2.StartHeight = H3
                        With CType(m_Pylon1, cPylonDiamondFrame)
                            inPier1.AddToVLines(.GetMidCline)
                        End With
                        With CType(m_Pylon2, cPylonDiamondFrame)
                            inPier2.AddToVLines(.GetMidCline)
                        End With
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds both pylon foundation lists for the current m_PylonType and m_PylonFootingType.
    ''' Each cap is sized from the deck width or from pylon 1's bottom width and placed at the first
    ''' point of each pylon centerline. Pylon 2 reuses pylon 1's sizes.
    ''' </summary>
    Private Sub GenDefaultPylonFoundations()

        ' Pile spacing is the outer pile diameter times divFtngsFact. If GetConvertedValue(1.5)
        ' yields 1.5, the spacing is 3.75.
        Dim divFtngsFact As Double = 2.5
        Dim i As Integer

        ' Both lists are cleared first, so repeated calls replace the foundations rather than
        ' adding to them.
        m_PylonFtngs1.Clear()
        m_PylonFtngs2.Clear()

        ' cline collects the centerlines in the order they are added. The code reads them back by
        ' 1-based index: 1 and 2 for one-column pylons, and 1 to 4 for two-legged pylons.
        Dim cline As New sLines3D()

        ' Every pile group built here uses the model's m_PileDepth as its pile depth.
        Dim defPileD As Double = m_PileDepth
        Dim defPileWOD As Double = GetConvertedValue(1.5)
        Dim defPileXMax As Double
        Dim defPileYMax As Double


        Select Case m_PylonType
            Case = BridgePylonTypes.SingleLeg '//single leg pylon-single column
                With CType(m_Pylon1, cPylonSingle)
                    cline.Add(.GetMidCline)
                End With
                With CType(m_Pylon2, cPylonSingle)
                    cline.Add(.GetMidCline)
                End With
                ' For a single leg the cap is square: width is 0.75 of the deck width, and length
                ' is that width rounded to 2 decimals. A deck width of 20 gives a 15 by 15 cap
                ' with thickness 15 / 6 = 2.5.
                Dim PCapW As Double = m_DeckW * 0.75
                Dim PCapL As Double = Math.Round(PCapW, 2)
                Dim PCapWRnd As Double = PCapL
                Dim PCapTHK As Double = Math.Round(PCapL / 6, 2)
                ' The pile count per direction is cap size divided by spacing, rounded, minus one.
                ' Math.Round uses banker's rounding by default. With 15 / 3.75 = 4 this gives 3
                ' piles.
                Dim defNPileX As Integer = CInt(Math.Round(PCapL / (defPileWOD * divFtngsFact))) - 1
                Dim defNPileY As Integer = CInt(Math.Round(PCapWRnd / (defPileWOD * divFtngsFact))) - 1
                ' The spacing value passed to the pile group is the cap length divided by the pile
                ' count: 15 / 3 = 5 in the example above.
                Dim defmPileXMax As Double = Math.Round(PCapL / defNPileX, 2)
                Dim defmPileYMax As Double = Math.Round(PCapWRnd / defNPileY, 2)
                ' The same fixed value is passed as the pile pattern angle to every pile group
                ' built in this method.
                Dim defPilePatAngLat As Double = 10000
                Select Case m_PylonFootingType
                    Case = ePylonFoundationTypes.PileGroup
                        ' The pile group is built through its copy constructor from a temporary
                        ' instance. The cap is 1.5 times the footing thickness (2.5 * 1.5 = 3.75)
                        ' and sits at the first point of pylon 1's centerline.
                        Dim PyFtng As New cPileGroup(New cPileGroup("Cap1",
                                                                    PCapL,
                                                                    PCapW,
                                                                    PCapTHK * 1.5,
                                                                    defPileWOD,
                                                                    defPileD,
                                                                    defNPileX,
                                                                    defNPileY,
                                                                    defmPileXMax,
                                                                    defmPileYMax,
                                                                    defPilePatAngLat,
                                                                    cline(1).Pt1.X,
                                                                    cline(1).Pt1.Y, cline(1).Pt1.Z))
                        m_PylonFtngs1.Add(PyFtng)
                        ' Pylon 2's group has the same sizes and is placed at cline(2). It is
                        ' built directly, without the copy step used for pylon 1.
                        PyFtng = New cPileGroup("Cap2",
                                                PCapL,
                                                PCapW,
                                                PCapTHK * 1.5,
                                                defPileWOD,
                                                defPileD,
                                                defNPileX,
                                                defNPileY,
                                                defmPileXMax,
                                                defmPileYMax,
                                                defPilePatAngLat,
                                                cline(2).Pt1.X,
                                                cline(2).Pt1.Y,
                                                cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)

                    ' Spread footings use the plain thickness, without the 1.5 factor that pile
                    ' caps get, and use PCapWRnd as the width.
                    Case = ePylonFoundationTypes.Footing '//footing
                        Dim PyFtng As New cFooting("Ftng1", PCapL, PCapWRnd, PCapTHK, cline(1).Pt1.X,
                                                   cline(1).Pt1.Y, cline(1).Pt1.Z)
                        m_PylonFtngs1.Add(PyFtng)
                        PyFtng = New cFooting("Ftng2", PCapL, PCapWRnd, PCapTHK, cline(2).Pt1.X,
                                              cline(2).Pt1.Y, cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)

                    ' Fixed supports take the same plan size and thickness as spread footings.
                    Case = ePylonFoundationTypes.Fixed '//fixed
                        Dim PyFtng As New cFootingFixed("Fixed1", PCapL, PCapWRnd, PCapTHK, cline(1).Pt1.X,
                                                        cline(1).Pt1.Y,
                                                        cline(1).Pt1.Z)

                        m_PylonFtngs1.Add(PyFtng)
                        PyFtng = New cFootingFixed("Fixed2", PCapL, PCapWRnd, PCapTHK, cline(2).Pt1.X,
                                                   cline(2).Pt1.Y,
                                                   cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)
                End Select
            ' An H-frame adds four centerlines: 1 and 2 are pylon 1's right and left legs, and 3
            ' and 4 are pylon 2's. Each leg gets its own foundation.
            Case = BridgePylonTypes.HFrame '//H-Frame
                With CType(m_Pylon1, cPylonHFrame)
                    cline.Add(.GetRightLegCline)
                    cline.Add(.GetLeftLegCline)
                End With
                With CType(m_Pylon2, cPylonHFrame)
                    cline.Add(.GetRightLegCline)
                    cline.Add(.GetLeftLegCline)
                End With
                ' Each leg cap is square with half of pylon 1's bottom width. A bottom width of 12
                ' gives a 6 by 6 cap, thickness 1, round(6 / 3.75 = 1.6) - 1 = 1 pile each way,
                ' and spacing 6.
                Dim PCapW As Double = Math.Round(CType(m_Pylon1, cPylonHFrame).WidthBot / 2, 2)
                Dim PCapL As Double = PCapW
                Dim PCapTHK As Double = Math.Round(PCapW / 6, 2)
                Dim defNPileX As Integer = CInt(Math.Round(PCapW / (defPileWOD * divFtngsFact))) - 1
                Dim defNPileY As Integer = CInt(Math.Round(PCapL / (defPileWOD * divFtngsFact))) - 1
                Dim defmPileXMax As Double = Math.Round(PCapW / defNPileX, 2)
                Dim defmPileYMax As Double = Math.Round(PCapL / defNPileY, 2)
                Dim defPilePatAngLat As Double = 10000
                Select Case m_PylonFootingType
                    Case = ePylonFoundationTypes.PileGroup
                        ' Legs 1 and 2 go to pylon 1's list and legs 3 and 4 to pylon 2's, named
                        ' Cap11 to Cap14 because i is appended to "Cap1".
                        For i = 1 To 2
                            Dim PyFtng As New cPileGroup("Cap1" & i.ToString, PCapW, PCapL, PCapTHK * 1.5,
                                                         defPileWOD, defPileD, defNPileX, defNPileY,
                                                         defmPileXMax,
                                                         defmPileYMax,
                                                         defPilePatAngLat, cline(i).Pt1.X, cline(i).Pt1.Y,
                                                         cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            ' Two-legged pylons also get each foundation added to their own
                            ' Foundation collection. The single-leg and diamond cases fill only
                            ' the model lists.
                            CType(m_Pylon1, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4
                            Dim PyFtng As New cPileGroup("Cap1" & i.ToString, PCapW, PCapL, PCapTHK * 1.5,
                                                         defPileWOD, defPileD, defNPileX, defNPileY,
                                                         defmPileXMax,
                                                         defmPileYMax,
                                                         defPilePatAngLat, cline(i).Pt1.X, cline(i).Pt1.Y,
                                                         cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                    Case = ePylonFoundationTypes.Footing '//footing
                        For i = 1 To 2
                            Dim PyFtng As New cFooting("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                       cline(i).Pt1.X, cline(i).Pt1.Y,
                                                       cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            CType(m_Pylon1, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4
                            Dim PyFtng As New cFooting("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                       cline(i).Pt1.X, cline(i).Pt1.Y,
                                                       cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                    ' Fixed supports on H-frame legs reuse the "Ftng" name prefix, so they are
                    ' named Ftng1 to Ftng4, the same as spread footings.
                    Case = ePylonFoundationTypes.Fixed '//fixed
                        For i = 1 To 2
                            Dim PyFtng As New cFootingFixed("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                            cline(i).Pt1.X,
                                                            cline(i).Pt1.Y,
                                                            cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            CType(m_Pylon1, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4
                            Dim PyFtng As New cFootingFixed("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                            cline(i).Pt1.X,
                                                            cline(i).Pt1.Y,
                                                            cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonHFrame).Foundation.Add(PyFtng)
                        Next
                End Select
            ' An A-frame uses one third of pylon 1's bottom width. A width of 12 gives a 4 by 4
            ' cap, thickness round(0.667) = 0.67, and round(4 / 3.75 = 1.07) - 1 = 0 piles in each
            ' direction.
            Case = BridgePylonTypes.AFrame '//A-Frame
                With CType(m_Pylon1, cPylonAFrame)
                    cline.Add(.GetRightLegCline)
                    cline.Add(.GetLeftLegCline)
                End With
                With CType(m_Pylon2, cPylonAFrame)
                    cline.Add(.GetRightLegCline)
                    cline.Add(.GetLeftLegCline)
                End With
                Dim PCapW As Double = Math.Round(CType(m_Pylon1, cPylonAFrame).WidthBot / 3, 2)
                Dim PCapL As Double = PCapW
                Dim PCapTHK As Double = Math.Round(PCapW / 6, 2)
                Dim defNPileX As Integer = CInt(Math.Round(PCapW / (defPileWOD * divFtngsFact))) - 1
                Dim defNPileY As Integer = CInt(Math.Round(PCapL / (defPileWOD * divFtngsFact))) - 1
                Dim defmPileXMax As Double = Math.Round(PCapW / defNPileX, 2)
                Dim defmPileYMax As Double = Math.Round(PCapL / defNPileY, 2)
                Dim defPilePatAngLat As Double = 10000
                Select Case m_PylonFootingType
                    ' The pile group names follow the H-frame case: Cap11, Cap12 for pylon 1 and
                    ' Cap13, Cap14 for pylon 2.
                    Case ePylonFoundationTypes.PileGroup
                        For i = 1 To 2
                            Dim PyFtng As New cPileGroup("Cap1" & i.ToString, PCapW, PCapL, PCapTHK * 1.5,
                                                         defPileWOD, defPileD, defNPileX, defNPileY,
                                                         defmPileXMax,
                                                         defmPileYMax,
                                                         defPilePatAngLat, cline(i).Pt1.X, cline(i).Pt1.Y,
                                                         cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            CType(m_Pylon1, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4
                            Dim PyFtng As New cPileGroup("Cap1" & i.ToString, PCapW, PCapL, PCapTHK * 1.5,
                                                         defPileWOD, defPileD, defNPileX, defNPileY,
                                                         defmPileXMax,
                                                         defmPileYMax,
                                                         defPilePatAngLat, cline(i).Pt1.X, cline(i).Pt1.Y,
                                                         cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                    Case ePylonFoundationTypes.Footing
                        For i = 1 To 2
                            Dim PyFtng As New cFooting("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                       cline(i).Pt1.X, cline(i).Pt1.Y,
                                                       cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            CType(m_Pylon1, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4

                            Dim PyFtng As New cFooting("Ftng" & i.ToString, PCapW, PCapL, PCapTHK,
                                                       cline(i).Pt1.X, cline(i).Pt1.Y,
                                                       cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                    Case ePylonFoundationTypes.Fixed
                        For i = 1 To 2
                            ' A-frame fixed supports get distinct prefixes per pylon plus the leg
                            ' index, giving Fixed11, Fixed12, Fixed23 and Fixed24.
                            Dim PyFtng As New cFootingFixed("Fixed1" & i.ToString, PCapW, PCapL, PCapTHK,
                                                            cline(i).Pt1.X, cline(i).Pt1.Y,
                                                            cline(i).Pt1.Z)
                            m_PylonFtngs1.Add(PyFtng)
                            CType(m_Pylon1, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                        For i = 3 To 4
                            Dim PyFtng As New cFootingFixed("Fixed2" & i.ToString, PCapW, PCapL, PCapTHK,
                                                            cline(i).Pt1.X, cline(i).Pt1.Y,
                                                            cline(i).Pt1.Z)
                            m_PylonFtngs2.Add(PyFtng)
                            CType(m_Pylon2, cPylonAFrame).Foundation.Add(PyFtng)
                        Next
                End Select

            ' A diamond frame has one mid centerline per pylon, so it gets one foundation each, as
            ' the single leg does.
            Case = BridgePylonTypes.DiamondFrame '//diamond-Frame
                With CType(m_Pylon1, cPylonDiamondFrame)
                    cline.Add(.GetMidCline)
                End With
                With CType(m_Pylon2, cPylonDiamondFrame)
                    cline.Add(.GetMidCline)
                End With
                ' The cap width is 1.5 times pylon 1's bottom width, and the length is 1.5 times
                ' that again, not rounded. A bottom width of 4 gives 6 by 9 with thickness 1,
                ' round(1.6) - 1 = 1 pile across and round(2.4) - 1 = 1 pile along.
                Dim PCapW As Double = Math.Round(CType(m_Pylon1, cPylonDiamondFrame).WidthBot * 1.5, 2)
                Dim PCapL As Double = PCapW * 1.5
                Dim PCapTHK As Double = Math.Round(PCapW / 6, 2)
                Dim defNPileX As Integer = CInt(Math.Round(PCapW / (defPileWOD * divFtngsFact))) - 1
                Dim defNPileY As Integer = CInt(Math.Round(PCapL / (defPileWOD * divFtngsFact))) - 1
                Dim defmPileXMax As Double = Math.Round(PCapW / defNPileX, 2)
                Dim defmPileYMax As Double = Math.Round(PCapL / defNPileY, 2)
                Dim defPilePatAngLat As Double = 10000
                Select Case m_PylonFootingType
                    Case ePylonFoundationTypes.PileGroup
                        ' As with the single leg, pylon 1 gets a copy-constructed group and pylon
                        ' 2 a directly built one. Neither is added to the pylon's Foundation
                        ' collection.
                        Dim PyFtng As New cPileGroup("Cap1", PCapW, PCapL, PCapTHK * 1.5, defPileWOD,
                                                     defPileD,
                                                     defNPileX, defNPileY, defmPileXMax, defmPileYMax,
                                                     defPilePatAngLat, cline(1).Pt1.X,
                                                     cline(1).Pt1.Y, cline(1).Pt1.Z)
                        m_PylonFtngs1.Add(PyFtng)
                        PyFtng = New cPileGroup("Cap2", PCapW, PCapL, PCapTHK * 1.5, defPileWOD, defPileD,
                                                defNPileX, defNPileY, defmPileXMax, defmPileYMax,
                                                defPilePatAngLat,
                                                cline(2).Pt1.X,
                                                cline(2).Pt1.Y, cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)
                    Case ePylonFoundationTypes.Footing
                        Dim PyFtng As New cFooting("Ftng1", PCapW, PCapL, PCapTHK, cline(1).Pt1.X,
                                                   cline(1).Pt1.Y, cline(1).Pt1.Z)
                        m_PylonFtngs1.Add(PyFtng)
                        PyFtng = New cFooting("Ftng2", PCapW, PCapL, PCapTHK, cline(2).Pt1.X,
                                              cline(2).Pt1.Y, cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)
                    Case ePylonFoundationTypes.Fixed
                        Dim PyFtng As New cFootingFixed("Fixed1", PCapW, PCapL, PCapTHK, cline(1).Pt1.X,
                                                        cline(1).Pt1.Y, cline(1).Pt1.Z)
                        m_PylonFtngs1.Add(PyFtng)
                        PyFtng = New cFootingFixed("Fixed2", PCapW, PCapL, PCapTHK, cline(2).Pt1.X,
                                                   cline(2).Pt1.Y, cline(2).Pt1.Z)
                        m_PylonFtngs2.Add(PyFtng)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the start-span and end-span pier foundation lists, one foundation per pier. Footing
    ''' sizes come from each pier's bottom section, and pile caps come from the deck width. Each
    ''' result is also linked back to its pier through Pile or Footing.
    ''' </summary>
    Private Sub GenDefaultPierFoundations()
        '-put piers in preset lines
        Dim defPileXMax As Double
        Dim defPileYMax As Double
        ' DeckW, SpanH, SpanW and PierW are reused here as footing length, depth, width and
        ' thickness, not as deck or span measures.
        Dim DeckW, SpanH, SpanW As Double
        Dim PierCline As sLine3D
        Dim i As Integer, j As Integer
        Dim divFtngsFact As Double = 2.5
        Dim PierW, PierH As Double

        ' Clearing first means a call replaces the previous foundations instead of adding to them.
        m_PierFtngsStart.Clear()
        m_PierFtngsEnd.Clear()


        For i = 0 To m_PiersStart.Count - 1

            ' If m_PierType matches none of the four cases, aPier stays Nothing and the GetCLine
            ' call after the Select throws.
            Dim aPier As cBridgePier = Nothing
            Dim newNode As cFoundation
            Dim NewFtng As cBridgeComponent
            Select Case m_PierType
                Case = BridgePierType.eCircularHollow '//circularhollow
                    ' A circular pier gives footing width 2 * XSDiaBot, and length as the larger
                    ' of half that width and 3 * XSDiaBot, rounded. A bottom diameter of 2 gives
                    ' width 4, length max(2, 6) = 6 and thickness 6 / 6 = 1.
                    With CType(m_PiersStart(i), cPierCircularHollow)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDiaBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSDiaBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersStart(i), cBridgePier)
                    End With
                Case = BridgePierType.eCircularSolid '//circularsolid
                    With CType(m_PiersStart(i), cPierCircularSolid)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDiaBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSDiaBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersStart(i), cBridgePier)
                    End With
                Case = BridgePierType.eRectHollow '//recthollow
                    ' Rectangular piers take the width from the bottom depth and the length from
                    ' the bottom width. Depth 3 and width 2 give width 6, length max(3, 6) = 6 and
                    ' thickness 1.
                    With CType(m_PiersStart(i), cPierRectHollow)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDepthBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSWidthBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersStart(i), cBridgePier)
                    End With
                Case = BridgePierType.eRectSolid '//rectsolid
                    With CType(m_PiersStart(i), cPierRectSolid)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDepthBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSWidthBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersStart(i), cBridgePier)
                    End With
            End Select
            ' The pier centerline provides the placement. Footings take X and Y from Pt1 and Z
            ' from Pt2, while pile caps use all three coordinates of Pt2.
            PierCline = aPier.GetCLine
            Select Case m_PierFootingType
                ' A pile group discards the pier-based sizes and works from the deck width. For
                ' m_DeckW 20 it gives a 15 by 15 cap, thickness 2.5 * 1.5 = 3.75, round(4) - 1 = 3
                ' piles each way at spacing 5, and pile depth m_PileDepth.
                Case = ePierFoundationTypes.PileGroup '//pilegroup
                    SpanH = m_PileDepth
                    Dim defPileWOD As Double = GetConvertedValue(1.5)
                    Dim PCapW As Double = m_DeckW * 0.75
                    DeckW = Math.Round(PCapW, 2)
                    SpanW = DeckW
                    PierW = Math.Round(SpanW / 6, 2)
                    Dim defNPileX As Integer = CInt(Math.Round(SpanW / (defPileWOD * divFtngsFact))) - 1
                    Dim defNPileY As Integer = CInt(Math.Round(SpanW / (defPileWOD * divFtngsFact))) - 1
                    Dim defmPileXMax As Double = Math.Round(DeckW / defNPileX, 2)
                    Dim defmPileYMax As Double = Math.Round(SpanW / defNPileY, 2)
                    Dim defPilePatAngLat As Double = 10000

                    ' Every start-span pile group is named "Cap1", with no pier index. It is built
                    ' through the copy constructor and then linked to the pier's Pile.
                    NewFtng = New cPileGroup(New cPileGroup("Cap1", DeckW, PCapW, PierW * 1.5,
                                                            defPileWOD, SpanH,
                                                            defNPileX, defNPileY, defmPileXMax, defmPileYMax,
                                                            defPilePatAngLat, PierCline.Pt2.X, PierCline.Pt2.Y,
                                                            PierCline.Pt2.Z))
                    m_PierFtngsStart.Add(NewFtng)
                    aPier.Pile = CType(NewFtng, cPileGroup)

                Case = ePierFoundationTypes.Footing '//footing
                    ' Start-span footings are named FootingL1, FootingL2 and so on from the
                    ' 1-based pier index, and carry the model's pier footing type.
                    newNode = New cFooting("FootingL" & (i + 1).ToString, DeckW, SpanW, PierW,
                                           PierCline.Pt1.X, PierCline.Pt1.Y, PierCline.Pt2.Z)
                    CType(newNode, cFooting).FootingType = m_PierFootingType
                    m_PierFtngsStart.Add(newNode)
                    aPier.Footing = CType(newNode, cFooting)
                ' Fixed supports in the start span use the same FootingL prefix as spread
                ' footings. A footing type outside the three cases adds no foundation for that
                ' pier.
                Case = ePierFoundationTypes.Fixed '//fixed
                    newNode = New cFootingFixed("FootingL" & (i + 1).ToString, DeckW, SpanW, PierW,
                                                  PierCline.Pt1.X, PierCline.Pt1.Y, PierCline.Pt2.Z)
                    newNode.FootingType = m_PierFootingType
                    m_PierFtngsStart.Add(newNode)
                    aPier.Footing = newNode
            End Select
        Next

        ' The end-span loop repeats the start-span sizing for m_PiersEnd and fills m_PierFtngsEnd.
        For i = 0 To m_PiersEnd.Count - 1

            Dim aPier As cBridgePier = Nothing
            Dim newNode As cFoundation
            Dim NewFtng As cBridgeComponent
            Select Case m_PierType
                Case = BridgePierType.eCircularHollow '//circularhollow
                    With CType(m_PiersEnd(i), cPierCircularHollow)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDiaBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSDiaBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersEnd(i), cBridgePier)
                    End With
                Case = BridgePierType.eCircularSolid '//circularsolid
                    With CType(m_PiersEnd(i), cPierCircularSolid)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDiaBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSDiaBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersEnd(i), cBridgePier)
                    End With
                Case = BridgePierType.eRectHollow '//recthollow
                    With CType(m_PiersEnd(i), cPierRectHollow)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDepthBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSWidthBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersEnd(i), cBridgePier)
                    End With
                Case = BridgePierType.eRectSolid '//rectsolid
                    With CType(m_PiersEnd(i), cPierRectSolid)
                        SpanH = .TotalHeight
                        SpanW = Math.Round(.XSDepthBot * 2.0#, 2)
                        DeckW = Math.Round(Math.Max(SpanW / 2, (.XSWidthBot * 3.0#)), 2)
                        PierW = DeckW / 6
                        defPileXMax = 10000.0#
                        defPileYMax = 10000.0#
                        aPier = CType(m_PiersEnd(i), cBridgePier)
                    End With
            End Select
            PierCline = aPier.GetCLine
            Select Case m_PierFootingType
                Case ePierFoundationTypes.PileGroup
                    SpanH = m_PileDepth
                    Dim defPileWOD As Double = GetConvertedValue(1.5)
                    Dim PCapW As Double = m_DeckW * 0.75
                    DeckW = Math.Round(PCapW, 2)
                    SpanW = DeckW
                    PierW = Math.Round(SpanW / 6, 2)
                    Dim defNPileX As Integer = CInt(Math.Round(SpanW / (defPileWOD * divFtngsFact))) - 1
                    Dim defNPileY As Integer = CInt(Math.Round(SpanW / (defPileWOD * divFtngsFact))) - 1
                    Dim defmPileXMax As Double = Math.Round(DeckW / defNPileX, 2)
                    Dim defmPileYMax As Double = Math.Round(SpanW / defNPileY, 2)
                    Dim defPilePatAngLat As Double = 10000

                    NewFtng = New cPileGroup(
                        New cPileGroup("Cap1", DeckW, PCapW, PierW * 1.5, defPileWOD, SpanH, defNPileX, defNPileY,
                                       defmPileXMax, defmPileYMax, defPilePatAngLat, PierCline.Pt2.X,
                                       PierCline.Pt2.Y,
                                       PierCline.Pt2.Z))
                    m_PierFtngsEnd.Add(NewFtng)
                    aPier.Pile = CType(NewFtng, cPileGroup)
                Case ePierFoundationTypes.Footing
                    newNode = New cFooting("FootingR" & (i + 1).ToString, DeckW, SpanW, PierW,
                                           PierCline.Pt1.X,
                                           PierCline.Pt1.Y, PierCline.Pt2.Z)
                    CType(newNode, cFooting).FootingType = m_PierFootingType
                    m_PierFtngsEnd.Add(newNode)
                    aPier.Footing = CType(newNode, cFooting)
                ' Unlike the start loop, Case Else here turns any footing type other than pile
                ' group or footing into a fixed support named FixedR plus the 1-based index.
                Case Else '//fixed
                    newNode = New cFootingFixed("FixedR" & (i + 1).ToString, DeckW, SpanW, PierW,
                                                  PierCline.Pt1.X,
                                                  PierCline.Pt1.Y, PierCline.Pt2.Z)
                    CType(newNode, cFooting).FootingType = m_PierFootingType
                    m_PierFtngsEnd.Add(newNode)
                    aPier.Footing = newNode
            End Select

        Next
    End Sub


    ''' <summary>
    ''' Re-derives the whole model after an edit in a fixed order: deck, piers, pylons, stays, pylon
    ''' foundations, then pier foundations. Foundations run last, after the parts they sit under
    ''' have been updated.
    ''' </summary>
    Public Sub UpdateAfterEdit()
        UpdateDeck()
        UpdatePiers()
        UpdatePylons()
        UpdateStays()
        UpdatePylonFoundations()
        UpdatePierFoundations()
    End Sub

    ''' <summary>
    ''' Adds a child node under inNode for each part group: deck, both pylons, start and end piers,
    ''' four stay sets, pylon foundations and pier foundations. Each node is tied to its model
    ''' object through AddToTreeNode.
    ''' </summary>
    Public Overrides Sub UpdateTreeView(inNode As System.Windows.Forms.TreeNode, Optional inAddChildren As Boolean = True)
        Dim aNode As System.Windows.Forms.TreeNode
        Dim PyNode As System.Windows.Forms.TreeNode
        '//add deck
        aNode = AddToTreeNode(inNode, "Deck", "Deck", m_Deck)
        '//add pylons
        PyNode = AddToTreeNode(inNode, "Pylons", "Pylons", Nothing)
        aNode = AddToTreeNode(PyNode, "Pylon1", "Pylon-1", m_Pylon1)
        aNode = AddToTreeNode(PyNode, "Pylon2", "Pylon-2", m_Pylon2)
        '//add piers
        PyNode = AddToTreeNode(inNode, "Piers1", "Piers in Left Span", Nothing)
        For i As Integer = 0 To m_PiersStart.Count - 1
            aNode = AddToTreeNode(PyNode, "Piers1" & i.ToString, "Pier-" & (i + 1).ToString, _
                                  m_PiersStart(i))
        Next
        PyNode = AddToTreeNode(inNode, "Piers2", "Piers in Right Span", Nothing)
        For i As Integer = 0 To m_PiersEnd.Count - 1
            aNode = AddToTreeNode(PyNode, "Piers2" & i.ToString, "Pier-" & (i + 1).ToString, _
                                  m_PiersEnd(i))
        Next
        '//add stays sets
        PyNode = AddToTreeNode(inNode, "Stays", "Cable Stay Sets", Nothing)
        ' The four stay nodes run in order along the bridge: pier 1 back span, pier 1 main span,
        ' pier 2 main span, then pier 2 back span.
        aNode = AddToTreeNode(PyNode, "Stays1", "Pier-1: Back Span", _
                              m_CableSetPier1.BackSpanSet)
        aNode = AddToTreeNode(PyNode, "Stays2", "Pier-1: Main Span", _
                              m_CableSetPier1.MainSpanSet)
        aNode = AddToTreeNode(PyNode, "Stays3", "Pier-2: Main Span", _
                              m_CableSetPier2.MainSpanSet)
        aNode = AddToTreeNode(PyNode, "Stays4", "Pier-2: Back Span", _
                              m_CableSetPier2.BackSpanSet)

        '//add pylon foundation to the treeview
        Dim PyFtng As System.Windows.Forms.TreeNode
        PyFtng = AddToTreeNode(inNode, "PylonFtngs", "Pylon Foundations", Nothing)
        ' Only item 0 of each pylon foundation list is shown. For H-frame and A-frame pylons, the
        ' second leg's foundation has no node here.
        aNode = AddToTreeNode(PyFtng, "PylonFtngs1", "Pylon-1", m_PylonFtngs1(0))
        aNode = AddToTreeNode(PyFtng, "PylonFtngs2", "Pylon-2", m_PylonFtngs2(0))
        '//add start and end pier foundation to the tree view
        Dim PierFtng As System.Windows.Forms.TreeNode
        ' Both pier foundation groups use the key "PierFtngs", and their children share
        ' "PierFtngs1" plus a 0-based index. The labels use 1-based pier numbers.
        PierFtng = AddToTreeNode(inNode, "PierFtngs", "Pier Foundations Left Span", Nothing)
        For i As Integer = 0 To m_PierFtngsStart.Count - 1
            aNode = AddToTreeNode(PierFtng, "PierFtngs1" & i.ToString, "Pier-" & (i + 1).ToString, m_PierFtngsStart(i))
        Next
        PierFtng = AddToTreeNode(inNode, "PierFtngs", "Pier Foundations Right Span", Nothing)
        For i As Integer = 0 To m_PierFtngsEnd.Count - 1
            aNode = AddToTreeNode(PierFtng, "PierFtngs1" & i.ToString, "Pier-" & (i + 1).ToString, m_PierFtngsEnd(i))
        Next
    End Sub

    ''' <summary>
    ''' Sets each pier's Z0 so that Z0 plus TotalHeight equals m_StartH1 for start-span piers and
    ''' m_EndH2 for end-span piers. For example, m_StartH1 50 and a height of 30 give Z0 20.
    ''' </summary>
    Private Sub UpdatePiers()
        For i As Integer = 0 To m_PiersStart.Count - 1
            Dim TPier As cBridgePier = CType(m_PiersStart(i), cBridgePier)
            m_PiersStart(i).Z0 = m_StartH1 - TPier.TotalHeight
        Next
        For i As Integer = 0 To m_PiersEnd.Count - 1
            Dim TPier As cBridgePier = CType(m_PiersEnd(i), cBridgePier)
            m_PiersEnd(i).Z0 = m_EndH2 - TPier.TotalHeight
        Next
    End Sub

End Class
