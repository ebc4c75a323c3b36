Imports ZENLELIX.NAUtil
Imports ZENLELIX.ZenvoTia

Partial Public Class cCableStayedBridgeTwoTowrs
    Inherits cObjectsModel
#Region " Span Definitions "
#End Region

#Region " Deck and Pylon Height"
#End Region

#Region " Deck Cross Section "
#End Region

#Region " Cables "
#End Region

#Region " Pylon "
#End Region

#Region " Pier "
#End Region

#Region " Bridge Objects "

#End Region

#Region " Run Time Variables "
#End Region

#Region " Update Flags "
#End Region

    ''' <summary>
    ''' Applies the pending update flags in a fixed order: deck, heights, piers, pylons, stay
    ''' cables, foundations, then relinks m_Objects. Later steps depend on flags raised by earlier
    ''' ones, so this order must be kept.
    ''' </summary>
    Public Sub UpdateMainObject()
        Dim FlagUpdateFoundations As Boolean = False
        Dim TempPylon1 As cPylon
        Dim TempPylon2 As cPylon
        Dim i, Npylons As Integer
        Dim Ncables As Integer
        '**********************************************
        'Update Deck Properties
        If Me.UpdateObjectDeck Then
            ' If we entire a different Type, re-generate it
            If Me.UpdateObjectDeckType Then
                ' A type change regenerates the deck, and the width, depth and pylon sizing in the
                ' Else branch are then skipped.
                Call GenDefaultDeck()
            Else
                Me.m_Deck.Width = Me.m_DeckW
                Me.m_Deck.Depth = Me.m_DeckH
                Select Case m_DeckXSType
                    Case BridgeDeckXSTypes.BeamSlab
                        Dim TempDeck As cGirderSlabDeck
                        TempDeck = CType(Me.m_Deck, cGirderSlabDeck)
                    Case BridgeDeckXSTypes.BoxGirderRC
                        Dim TempDeck As cSingleCellBoxDeck
                        TempDeck = CType(Me.m_Deck, cSingleCellBoxDeck)
                End Select
                '*************************************************************************
                'Update the Pylon
                '***** General Rules assumed
                'First set the Average Height, H
                'Then the Other Dimensions can be back calculated
                Dim H As Double = Me.m_PylonHeight
                ' Pylon sizing is derived from m_PylonHeight and the deck width. Example with H =
                ' 100 m and deck 30 m: Hp = 3.333 m, so Wb = Wb1 = 30 + 1.5 * 3.333 = 35 m.
                Dim Hp As Double = H / 30.0
                Dim Hmid As Double = H / 50.0
                Dim Htop As Double = H / 25.0
                Dim Hbot As Double = H / 35.0

                Dim Wb As Double
                Dim Wb1 As Double
                Dim Wb2 As Double
                Dim Wmid As Double

                Dim Wsb As Double
                Dim Wst As Double
                Dim Wstb As Double
                Dim Wstm As Double
                ''Set the pylon cross section size based on linear dimensions
                Wb = Me.m_DeckW + 1.5 * Hp
                Wb1 = Me.m_DeckW + 1.5 * Hp
                Wb2 = Wb / 8.0
                Wmid = Wb / 15.0
                Wst = Wb / 10.0
                Wstb = Wb / 15.0

                ''Assign the value to pylon
                Select Case Me.m_Pylon1.PylonType
                    Case BridgePylonTypes.AFrame
                        Dim AFrame1 As cPylonAFrame = CType(Me.m_Pylon1, cPylonAFrame)
                        Dim AFrame2 As cPylonAFrame = CType(Me.m_Pylon2, cPylonAFrame)
                        ' The A-frame base is wider. With the same example, Wb = 30 + 6 * 3.333 =
                        ' 50 m.
                        Wb = Me.m_DeckW + 6.0 * Hp
                        AFrame1.WidthBot = Wb
                        AFrame2.WidthBot = Wb
                    Case BridgePylonTypes.DiamondFrame
                        Dim Diamond1 As cPylonDiamondFrame = CType(Me.m_Pylon1, cPylonDiamondFrame)
                        Dim Diamond2 As cPylonDiamondFrame = CType(Me.m_Pylon2, cPylonDiamondFrame)
                        ' Same example: Wb = 30 + 2 * 3.333 = 36.667 m goes to the mid width, and
                        ' Wb2 = 0.4 * 36.667 = 14.667 m goes to the base.
                        Wb = Me.m_DeckW + 2.0 * Hp
                        Wb2 = 0.4 * Wb

                        Diamond1.WidthBot = Wb2
                        Diamond1.WidthMid = Wb
                        Diamond2.WidthBot = Wb2
                        Diamond2.WidthMid = Wb
                    Case BridgePylonTypes.HFrame
                        Dim HFrame1 As cPylonHFrame = CType(Me.m_Pylon1, cPylonHFrame)
                        Dim HFrame2 As cPylonHFrame = CType(Me.m_Pylon2, cPylonHFrame)
                        ' The H-frame gets equal top and bottom widths, both DeckW + 1.5 * Hp.
                        HFrame1.WidthBot = Wb
                        HFrame1.WidthTop = Wb1
                        HFrame2.WidthBot = Wb
                        HFrame2.WidthTop = Wb1
                    Case BridgePylonTypes.SingleLeg
                        Dim Single1 As cPylonSingle = CType(Me.m_Pylon1, cPylonSingle)
                        Dim Single2 As cPylonSingle = CType(Me.m_Pylon2, cPylonSingle)
                End Select
            End If
        End If
        '**********************************************
        'the update Deck function takes care of update of heights
        If Me.UpdateObjectHeights Then
            ' - only update deck locations
            Call UpdatePiers()
            ' On a height change only piers and deck are refreshed; pylons, cables and foundations
            ' follow only if their own flags are set.
            Call UpdateDeck()
        End If

        '**********************************************
        'Update Piers and Pier Foundations
        If Me.UpdateObjectPier Then
            ' Remove all the piers from the model
            For i = 0 To Me.m_Objects.Count - 1
                ' The For bound is fixed when the loop starts, so after RemoveAt shrinks the
                ' collection the later indices run past the end. This guard skips them instead of
                ' reading out of range.
                If (i < Me.m_Objects.Count) Then
                    If Not (Me.m_Objects.Item(i) Is Nothing) Then
                        Dim TempType As Type = Me.m_Objects.Item(i).GetType
                        ' Is GetType matches the exact runtime type only, so a class derived from
                        ' one of these pier types is not removed here.
                        If TempType Is GetType(cPierRectSolid) _
                        Or TempType Is GetType(cPierRectHollow) _
                        Or TempType Is GetType(cPierCircularSolid) _
                        Or TempType Is GetType(cPierCircularHollow) Then
                            Me.m_Objects.RemoveAt(i)
                            ' Stepping i back makes the next pass re-check the item that shifted
                            ' into the removed slot. Without it, the second of two adjacent piers
                            ' would be left in place.
                            i = i - 1
                        End If
                    End If
                End If
            Next i
            'Generate the default pier
            Me.UpdateObjectPierStart = True
            Me.UpdateObjectPierEnd = True
        End If
        '%%
        'Update Start Piers
        If Me.UpdateObjectPierStart Then
            'Update the piers
            Call GenDefaultPiersStart()
            'Flag that the foundations need to be updated
            FlagUpdateFoundations = True
        End If
        'Update End Piers
        If Me.UpdateObjectPierEnd Then
            'Update the piers
            Call GenDefaultPiersEnd()
            'Flag that the foundations need to be updated
            FlagUpdateFoundations = True
        End If

        '***** Save corrent pylon values if they are not modified *****
        'Pylon 1
        TempPylon1 = CType(Me.m_Pylon1.Clone(), cPylon)
        '**
        'Pylon 2
        TempPylon2 = CType(Me.m_Pylon2.Clone(), cPylon)

        '***** Now Generate Pylons *****
        If Me.UpdateObjectPylon Then
            'This function will update the more properties later
            GenDefaultPylons()

            '***** Copy previous pylon angles *****
            'pylon1
            Me.m_Pylon1.AngleAboutX = TempPylon1.AngleAboutX
            Me.m_Pylon1.AngleAboutY = TempPylon1.AngleAboutY
            Me.m_Pylon1.AngleAboutZ = TempPylon1.AngleAboutZ
            'pylon2
            Me.m_Pylon2.AngleAboutX = TempPylon2.AngleAboutX
            Me.m_Pylon2.AngleAboutY = TempPylon2.AngleAboutY
            Me.m_Pylon2.AngleAboutZ = TempPylon2.AngleAboutZ
            '***** Pylon Angles Copy End *****
            Me.UpdateObjectCablePattern = True
            'The pylon foundations also need to be updated
            Me.UpdateObjectFoundation = True
        End If

        '***** Update Stay Cable *****
        If Me.UpdateObjectCablePattern Then
            ' A new pattern is generated only when the pattern type changed. Otherwise only
            ' UpdateStays runs, on the existing sets.
            If Me.UpdateObjectCablePatternType Then
                Call GenDefaultStays()
            End If
            Call UpdateStays()
        End If
        '***** Set pointer to each other *****
        ' The deck is given the cable sets after the stay step, which may have replaced them.
        Me.m_Deck.StartStays = Me.m_CableSetPier1
        Me.m_Deck.EndStays = Me.m_CableSetPier2

        '***** Update the Pylon Foundation *****
        If Me.UpdateObjectFoundation Then
            Call GenDefaultPylonFoundations()
            ' A pylon foundation change also forces the pier foundations to regenerate and
            ' m_Objects to be rebuilt below.
            FlagUpdateFoundations = True
        End If
        '***** Update the Foundations *****
        If FlagUpdateFoundations = True Then
            '***** Update pier foundations *****
            Call GenDefaultPierFoundations()
            '***** Now we need to put everything into the Object collection *****
            ' Remove existing Pier foundation components
            For i = 0 To Me.m_Objects.Count - 1
                If (i < Me.m_Objects.Count) Then
                    If Not (Me.m_Objects.Item(i) Is Nothing) Then
                        Dim TempType As Type = Me.m_Objects.Item(i).GetType
                        ' Foundation entries of these exact types are cleared before the
                        ' regenerated lists are appended below.
                        If TempType Is GetType(cPileGroup) _
                        Or TempType Is GetType(cFooting) _
                        Or TempType Is GetType(cFootingFixed) _
                        Or TempType Is GetType(cBridgePier) Then
                            Me.m_Objects.RemoveAt(i)
                            ' The item after a removed foundation shifts down, so it must be
                            ' tested again at the same index.
                            i = i - 1
                        End If
                    End If
                End If
            Next i
            '***** Update Pylon Foundation Components *****
            For i = 0 To Me.m_PylonFtngs1.Count - 1
                Me.m_Objects.Add(Me.m_PylonFtngs1.Item(i))
            Next i
            ' update pylon2 foundation components
            For i = 0 To Me.m_PylonFtngs2.Count - 1
                Me.m_Objects.Add(Me.m_PylonFtngs2.Item(i))
            Next i
            '***** Update Piers for start *****
            For i = 0 To Me.m_PiersStart.Count - 1
                Me.m_Objects.Add(Me.m_PiersStart.Item(i))
            Next i
            '***** Update Piers for end *****
            For i = 0 To Me.m_PiersEnd.Count - 1
                Me.m_Objects.Add(Me.m_PiersEnd.Item(i))
            Next i
            '***** Update Footing for start *****
            For i = 0 To Me.m_PierFtngsStart.Count - 1
                Me.m_Objects.Add(Me.m_PierFtngsStart.Item(i))
            Next i
            '***** Update Footing for end *****
            For i = 0 To Me.m_PierFtngsEnd.Count - 1
                Me.m_Objects.Add(Me.m_PierFtngsEnd.Item(i))
            Next i
        End If
        '***** Make sure the pylons, piers, deck and stay cables sets point to corrent bridge pieces
        Npylons = 0
        Ncables = 0
        ' Relinking runs on every call, whatever flags were set, so the collection holds the
        ' objects currently stored in the fields.
        For i = 0 To Me.m_Objects.Count - 1
            ' - set object points to propper pylons
            If Not (Me.m_Objects.Item(i) Is Nothing) Then
                Dim TempType As Type = Me.m_Objects.Item(i).GetType
                '******* Update pylons *******
                If TempType Is GetType(cPylonAFrame) _
                Or TempType Is GetType(cPylonDiamondFrame) _
                Or TempType Is GetType(cPylonHFrame) _
                Or TempType Is GetType(cPylonSingle) Then
                    'First Pylon
                    Npylons += 1
                    ' The first pylon met in m_Objects is rebound to m_Pylon1 and every later one
                    ' to m_Pylon2, so the order of pylons in the collection decides which tower
                    ' gets which object.
                    If Npylons = 1 Then
                        Me.m_Objects.Item(i) = Me.m_Pylon1
                    Else
                        Me.m_Objects.Item(i) = Me.m_Pylon2
                    End If
                    '******* Update deck *******
                ElseIf TempType Is GetType(cGirderSlabDeck) _
                Or TempType Is GetType(cSingleCellBoxDeck) Then
                    ' Any deck entry is replaced so the collection holds the instance currently in
                    ' m_Deck.
                    Me.m_Objects.Item(i) = Me.m_Deck
                    '******* Update cable sets *******
                ElseIf TempType Is GetType(cStayCablePatternSet) Then
                    Ncables += 1
                    ' Cable sets follow the same rule as pylons: the first one found becomes
                    ' m_CableSetPier1 and any later one becomes m_CableSetPier2.
                    If Ncables = 1 Then
                        Me.m_Objects.Item(i) = Me.m_CableSetPier1
                    Else
                        Me.m_Objects.Item(i) = Me.m_CableSetPier2
                    End If
                    '******* Update Pile Length *******
                ElseIf TempType Is GetType(cPileGroup) Then
                    Dim TempPileG As cPileGroup
                    TempPileG = CType(Me.m_Objects.Item(i), cPileGroup)
                    ' Pile length is pushed to every pile group on each call, whichever flags are
                    ' set, so a change to m_PileDepth alone takes effect here.
                    TempPileG.PileLength = m_PileDepth
                    '******* May need to update the Pier Height as well
                ElseIf TempType Is GetType(cPierRectSolid) Then
                ElseIf TempType Is GetType(cPierRectHollow) Then
                ElseIf TempType Is GetType(cPierCircularSolid) Then
                ElseIf TempType Is GetType(cPierCircularHollow) Then
                End If
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Check for properties that must go with an object.  Sub object properties such as
    ''' individual cable lengths and cross sections would be placed in another class that
    ''' can be returned by this function.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property SubPropertyObjects As List(Of cSubProperyObject)
        Get
            ' A new list holding one properties tab is built on every Get, and the setter ignores
            ' any value given to it.
            Dim SubProp As New List(Of cSubProperyObject)
            Dim TempWinComponent As New cTabProperties(Me, "Properties")
            SubProp.Add(TempWinComponent)
            Return SubProp
        End Get
        Set(ByVal value As List(Of cSubProperyObject))

        End Set
    End Property

    '##############################################################

    ''' <summary>
    ''' Creates the initial model.  This should be called in place of SetNewObject on starup.
    ''' </summary>
    Public Sub InitializeModel()
        ' Any value not listed here falls back to InitDefaultModel.
        Select Case ActiveModel
            Case eTestModels.Model1
                Call InitModel1()
            Case eTestModels.Model2
                Call InitModel2()
            Case eTestModels.Model5
                Call InitModel5()
            Case eTestModels.Model6
                Call InitModel6()
            Case eTestModels.Model7
                Call InitModel7()
            Case eTestModels.Model8
                Call InitModel8()
            Case Else
                Call InitDefaultModel()
        End Select
    End Sub

    Public Sub UpdateTestModels()
        ' There is no Case Else, so no test-specific values are applied for the default model.
        Select Case ActiveModel
            Case eTestModels.Model1
                Call UpdateTestModel1()
            Case eTestModels.Model2
                Call UpdateTestModel2()
            Case eTestModels.Model5
                Call UpdateTestModel5()
            Case eTestModels.Model6
                Call UpdateTestModel6()
            Case eTestModels.Model7
                Call UpdateTestModel7()
            Case eTestModels.Model8
                Call UpdateTestModel8()
        End Select
    End Sub

    ''' <summary>
    ''' Sets the default geometry for the active database length unit and replaces every bridge part
    ''' with a new empty object, so nothing built before survives.
    ''' </summary>
    Public Sub InitDefaultModel()
        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        ' Fi starts at ApproxLFactor, but both unit branches overwrite it. For any other length
        ' unit nothing matches, and the geometry fields keep their earlier values.
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft  'Inch, feet
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    ' Imperial values are written in inches, and feet divide by 12. Example: 6000
                    ' * (1 / 12) gives 500 ft for m_SpanL1.
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 600 * Fi

                ' Default layout: each side span is half the centre span (150 + 300 + 150 m).
                Me.m_SpanL1 = 6000 * Fi
                Me.m_SpanLC = 12000 * Fi
                Me.m_SpanL2 = 6000 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 1020 * Fi
                Me.m_MidHc = 1404 * Fi
                Me.m_EndH2 = 804 * Fi
                'Deck width and pier shape
                Me.m_DeckW = 1200 * Fi
                Me.m_DeckH = 120 * Fi

                Me.m_LaneWidth = 120 * Fi

                'Pylon Default
                Me.m_PylonHeight = 4008 * Fi
                'Pile Length
                Me.m_PileDepth = 1608 * Fi

            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    ' Metric values are written in metres, and cm and mm scale by 100 and 1000. So
                    ' m_SpanL1 = 150 m becomes 15000 cm or 150000 mm.
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 15 * Fi

                Me.m_SpanL1 = 150 * Fi
                Me.m_SpanLC = 300 * Fi
                Me.m_SpanL2 = 150 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 25 * Fi
                Me.m_MidHc = 35 * Fi
                Me.m_EndH2 = 20 * Fi
                'Deck width and pier shape
                Me.m_DeckW = 30 * Fi
                Me.m_DeckH = 3 * Fi

                ' Six lanes of 3.2 m take 19.2 m of the 30 m deck.
                Me.m_LaneWidth = 3.2 * Fi

                'Pylon
                Me.m_PylonHeight = 100 * Fi

                'Pile Length
                Me.m_PileDepth = 40 * Fi
        End Select
        'deck cross section
        Me.m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        ' These settings lie outside the unit Select, so they are set for every unit, including
        ' one that matches no branch.
        Me.m_Nlanes = 6
        'Stay cables
        Me.m_EndNPlanes = StayCablePlanes.DoublePlane
        Me.m_MainNPlanes = StayCablePlanes.DoublePlane
        Me.m_CablePattern = StayCablePatternTypes.Harp
        'Pylons
        Me.m_PylonType = BridgePylonTypes.DiamondFrame
        Me.m_PylonFootingType = ePylonFoundationTypes.PileGroup
        'Pier shape
        Me.m_PierType = BridgePierType.eRectSolid
        Me.m_PierFootingType = ePierFoundationTypes.Footing
        Me.m_NPiersLeft = 5
        Me.m_NPiersRight = 5

        '##################################################################
        'Initialize the project
        '***** Define all the objects *****
        'Pylons, deck and cable object
        Me.m_Deck = New cBridgeDeck
        Me.m_CableSetPier1 = New cStayCablePatternSet
        ' This is a plain cPylon here. The casts in UpdateMainObject and in the test updates need
        ' a concrete pylon type, so pylons must be regenerated before those casts run.
        Me.m_Pylon1 = New cPylon
        Me.m_PylonFtngs1 = New cBridgeComponents

        '***** Each Pier Object *****
        'start pier object
        Me.m_PiersStart = New cBridgeComponents
        Me.m_PierFtngsStart = New cBridgeComponents

        '***** Second pier section *****
        Me.m_CableSetPier2 = New cStayCablePatternSet
        Me.m_Pylon2 = New cPylon
        Me.m_PylonFtngs2 = New cBridgeComponents
        '***** Each Pier Object *****
        'Pier object
        Me.m_PiersEnd = New cBridgeComponents
        Me.m_PierFtngsEnd = New cBridgeComponents

        '***** all objects, used by the engine, collection object *****
        Me.m_Objects = New cBridgeComponents
        Me.m_Materials = 0
    End Sub

    ''' <summary>
    ''' Test model 1: single-plane harp stays on single-leg pylons, with one pier per side and
    ''' spread footings.
    ''' </summary>
    Public Sub InitModel1()
        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft  'Inch, feet
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 600 * Fi

                Me.m_SpanL1 = 7500 * Fi
                Me.m_SpanLC = 15000 * Fi
                Me.m_SpanL2 = 7500 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 3000 * Fi
                Me.m_MidHc = 3000 * Fi
                Me.m_EndH2 = 3000 * Fi

                'Deck width and pier shape
                Me.m_DeckW = 1200 * Fi
                Me.m_DeckH = 120 * Fi

                Me.m_LaneWidth = 120 * Fi

                'Define the height
                Me.m_PylonHeight = 5508 * Fi
                'Pile Length
                Me.m_PileDepth = 1608 * Fi

            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 15 * Fi

                Me.m_SpanL1 = 190 * Fi
                Me.m_SpanLC = 381 * Fi
                Me.m_SpanL2 = 190 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 65 * Fi
                Me.m_MidHc = 70 * Fi
                Me.m_EndH2 = 65 * Fi
                'Deck width and pier shape
                Me.m_DeckW = 30 * Fi
                Me.m_DeckH = 3 * Fi

                Me.m_LaneWidth = 3.2 * Fi

                'Pylon
                Me.m_PylonHeight = 140 * Fi

                'Pile Length
                Me.m_PileDepth = 40 * Fi
        End Select
        'Properties that do not change with units
        'deck cross section
        Me.m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        Me.m_Nlanes = 6
        'Stay cables
        Me.m_EndNPlanes = StayCablePlanes.SinglePlane
        Me.m_MainNPlanes = StayCablePlanes.SinglePlane
        Me.m_CablePattern = StayCablePatternTypes.Harp
        'Pylons
        Me.m_PylonType = BridgePylonTypes.SingleLeg
        Me.m_PylonFootingType = ePylonFoundationTypes.Footing
        'Pier shape
        Me.m_PierType = BridgePierType.eRectSolid
        Me.m_PierFootingType = ePierFoundationTypes.Footing
        ' UpdateTestModel1 indexes m_PiersEnd with the start pier count, so the end side needs at
        ' least as many piers as the start side.
        Me.m_NPiersLeft = 1
        Me.m_NPiersRight = 1

        '##################################################################
        'Initialize the project
        '***** Define all the objects *****
        'Pylons, deck and cable object
        Me.m_Deck = New cBridgeDeck
        Me.m_CableSetPier1 = New cStayCablePatternSet
        Me.m_Pylon1 = New cPylon
        Me.m_PylonFtngs1 = New cBridgeComponents

        '***** Each Pier Object *****
        'start pier object
        Me.m_PiersStart = New cBridgeComponents
        Me.m_PierFtngsStart = New cBridgeComponents

        '***** Second pier section *****
        Me.m_CableSetPier2 = New cStayCablePatternSet
        Me.m_Pylon2 = New cPylon
        Me.m_PylonFtngs2 = New cBridgeComponents
        '***** Each Pier Object *****
        'Pier object
        Me.m_PiersEnd = New cBridgeComponents
        Me.m_PierFtngsEnd = New cBridgeComponents

        '***** all objects, used by the engine, collection object *****
        Me.m_Objects = New cBridgeComponents
        Me.m_Materials = 0
    End Sub
    ''' <summary>
    ''' Applies the test model 1 overrides. It needs the part types set up by InitModel1: a
    ''' girder-slab deck, single-leg pylons, rectangular solid piers and a footing as the first
    ''' pylon foundation. Otherwise a CType throws.
    ''' </summary>
    Private Sub UpdateTestModel1()
        Dim TempDeck As cGirderSlabDeck
        TempDeck = CType(Me.m_Deck, cGirderSlabDeck)

        ' Six cables on each side of each pylon.
        Me.m_CableSetPier1.MainSpanSet.NCables = 6
        Me.m_CableSetPier1.BackSpanSet.NCables = 6
        Me.m_CableSetPier2.MainSpanSet.NCables = 6
        Me.m_CableSetPier2.BackSpanSet.NCables = 6

        Dim TempPylon1 As cPylonSingle = CType(Me.Pylon1, cPylonSingle)

        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft 'Inch, feet
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If


                ' A square section of 400 in (33.333 ft) is used along the whole leg.
                With TempPylon1
                    .XSWidthBot = 400 * Fi
                    .XSDepthBot = 400 * Fi
                    .XSUpperWidthBot = 400 * Fi
                    .XSUpperDepthBot = 400 * Fi
                    .XSUpperWidthTop = 400 * Fi
                    .XSUpperDepthTop = 400 * Fi
                End With
                With CType(Me.Pylon2, cPylonSingle)
                    .XSWidthBot = 400 * Fi
                    .XSDepthBot = 400 * Fi
                    .XSUpperWidthBot = 400 * Fi
                    .XSUpperDepthBot = 400 * Fi
                    .XSUpperWidthTop = 400 * Fi
                    .XSUpperDepthTop = 400 * Fi
                End With
                Dim Temp As cFooting
                ' This throws if the first pylon foundation is not a cFooting.
                Temp = CType(Me.m_PylonFtngs1(0), cFooting)
                ' The same index reads m_PiersEnd, so the end side needs at least as many piers as
                ' the start side.
                For i As Integer = 0 To Me.m_PiersStart.Count - 1
                    Dim TempPierS As cPierRectSolid = CType(Me.m_PiersStart.Item(i), cPierRectSolid)
                    ' 3000 in, which is 250 ft when Fi = 1 / 12.
                    TempPierS.TotalHeight = 3000 * Fi
                    Dim TempPierE As cPierRectSolid = CType(Me.m_PiersEnd.Item(i), cPierRectSolid)
                    TempPierE.TotalHeight = 3000 * Fi
                Next i
            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If

                ' An 8 m square section, constant over the height.
                With TempPylon1
                    .XSWidthBot = 8 * Fi
                    .XSDepthBot = 8 * Fi
                    .XSUpperWidthBot = 8 * Fi
                    .XSUpperDepthBot = 8 * Fi
                    .XSUpperWidthTop = 8 * Fi
                    .XSUpperDepthTop = 8 * Fi
                End With
                With CType(Me.Pylon2, cPylonSingle)
                    .XSWidthBot = 8 * Fi
                    .XSDepthBot = 8 * Fi
                    .XSUpperWidthBot = 8 * Fi
                    .XSUpperDepthBot = 8 * Fi
                    .XSUpperWidthTop = 8 * Fi
                    .XSUpperDepthTop = 8 * Fi
                End With
                Dim Temp As cFooting
                Temp = CType(Me.m_PylonFtngs1(0), cFooting)
                For i As Integer = 0 To Me.m_PiersStart.Count - 1
                    Dim TempPierS As cPierRectSolid = CType(Me.m_PiersStart.Item(i), cPierRectSolid)
                    ' 70 m, which scales to 7000 cm or 70000 mm.
                    TempPierS.TotalHeight = 70 * Fi
                    Dim TempPierE As cPierRectSolid = CType(Me.m_PiersEnd.Item(i), cPierRectSolid)
                    TempPierE.TotalHeight = 70 * Fi
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Test model 2: a long centre span between two A-frame pylons, with four piers per side.
    ''' </summary>
    Public Sub InitModel2()
        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft 'Inch, feet
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 600 * Fi

                Me.m_SpanL1 = 15000 * Fi
                Me.m_SpanLC = 43008 * Fi
                Me.m_SpanL2 = 15000 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 2244 * Fi
                Me.m_MidHc = 2808 * Fi
                Me.m_EndH2 = 2004 * Fi

                'Deck width and pier shape
                Me.m_DeckW = 1008 * Fi
                Me.m_DeckH = 120 * Fi

                Me.m_LaneWidth = 120 * Fi

                'Define the height
                Me.m_PylonHeight = 10008 * Fi

                'Pile Length
                Me.m_PileDepth = 2004 * Fi
            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 15 * Fi

                Me.m_SpanL1 = 390 * Fi
                Me.m_SpanLC = 1104 * Fi
                Me.m_SpanL2 = 390 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 56 * Fi
                Me.m_MidHc = 70 * Fi
                Me.m_EndH2 = 56 * Fi
                'Deck width and pier shape
                Me.m_DeckW = 30 * Fi
                Me.m_DeckH = 3 * Fi

                Me.m_LaneWidth = 3.2 * Fi

                'Pylon
                Me.m_PylonHeight = 250 * Fi

                'Pile Length
                Me.m_PileDepth = 40 * Fi
        End Select
        'deck cross section
        Me.m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        Me.m_Nlanes = 6
        'Stay cables
        Me.m_EndNPlanes = StayCablePlanes.SinglePlane
        Me.m_MainNPlanes = StayCablePlanes.SinglePlane
        Me.m_CablePattern = StayCablePatternTypes.Harp
        'Pylons
        Me.m_PylonType = BridgePylonTypes.AFrame
        Me.m_PylonFootingType = ePylonFoundationTypes.Footing
        'Pier shape
        Me.m_PierType = BridgePierType.eRectSolid
        Me.m_PierFootingType = ePierFoundationTypes.Footing
        ' UpdateTestModel2 addresses pier indices 0 to 3 on both sides, so these counts must be at
        ' least 4.
        Me.m_NPiersLeft = 4
        Me.m_NPiersRight = 4

        '##################################################################
        'Initialize the project
        '***** Define all the objects *****
        'Pylons, deck and cable object
        Me.m_Deck = New cBridgeDeck
        Me.m_CableSetPier1 = New cStayCablePatternSet
        Me.m_Pylon1 = New cPylon
        Me.m_PylonFtngs1 = New cBridgeComponents

        '***** Each Pier Object *****
        'start pier object
        Me.m_PiersStart = New cBridgeComponents
        Me.m_PierFtngsStart = New cBridgeComponents

        '***** Second pier section *****
        Me.m_CableSetPier2 = New cStayCablePatternSet
        Me.m_Pylon2 = New cPylon
        Me.m_PylonFtngs2 = New cBridgeComponents
        '***** Each Pier Object *****
        'Pier object
        Me.m_PiersEnd = New cBridgeComponents
        Me.m_PierFtngsEnd = New cBridgeComponents

        '***** all objects, used by the engine, collection object *****
        Me.m_Objects = New cBridgeComponents
        Me.m_Materials = 0
    End Sub
    ''' <summary>
    ''' Applies the test model 2 overrides. It needs A-frame pylons, a girder-slab deck and at least
    ''' four rectangular solid piers per side.
    ''' </summary>
    Private Sub UpdateTestModel2()
        Dim TempDeck As cGirderSlabDeck
        TempDeck = CType(Me.m_Deck, cGirderSlabDeck)

        ' 24 cables on each side of each pylon.
        Me.m_CableSetPier1.MainSpanSet.NCables = 24
        Me.m_CableSetPier1.BackSpanSet.NCables = 24
        Me.m_CableSetPier2.MainSpanSet.NCables = 24
        Me.m_CableSetPier2.BackSpanSet.NCables = 24

        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft 'Inch, feet
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If

                '*** pylon section
                Me.m_CableSetPier1.BackSpanSet.EndDistX = 350 * Fi
                Me.m_CableSetPier2.BackSpanSet.EndDistX = 350 * Fi
                'update pylon
                Dim TempAF As cPylonAFrame = CType(Me.Pylon1, cPylonAFrame)
                With TempAF
                    ' 480 in is 40 ft, and the 2400 in beam height is 200 ft.
                    .BeamBotDepth = 480 * Fi
                    .BeamBotWidth = 480 * Fi
                    .BeamBotHeight = 2400 * Fi
                End With
                With CType(Me.Pylon2, cPylonAFrame)
                    .BeamBotDepth = 480 * Fi
                    .BeamBotWidth = 480 * Fi
                    .BeamBotHeight = 2400 * Fi
                End With

                '*** pier height section
                Dim TempPier As cPierRectSolid
                ' Heights rise from index 0 to index 3: 1200, 2208, 2208 and 2808 in (100, 184,
                ' 184 and 234 ft).
                TempPier = CType(Me.m_PiersStart(3), cPierRectSolid)
                TempPier.TotalHeight = 2808 * Fi
                TempPier = CType(Me.m_PiersStart(2), cPierRectSolid)
                TempPier.TotalHeight = 2208 * Fi
                TempPier = CType(Me.m_PiersStart(1), cPierRectSolid)
                TempPier.TotalHeight = 2208 * Fi
                TempPier = CType(Me.m_PiersStart(0), cPierRectSolid)
                TempPier.TotalHeight = 1200 * Fi
                '
                TempPier = CType(Me.m_PiersEnd(3), cPierRectSolid)
                TempPier.TotalHeight = 2808 * Fi
                TempPier = CType(Me.m_PiersEnd(2), cPierRectSolid)
                TempPier.TotalHeight = 2208 * Fi
                TempPier = CType(Me.m_PiersEnd(1), cPierRectSolid)
                TempPier.TotalHeight = 2208 * Fi
                TempPier = CType(Me.m_PiersEnd(0), cPierRectSolid)
                TempPier.TotalHeight = 1200 * Fi

            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If


                '*** pylon section
                Me.m_CableSetPier1.BackSpanSet.EndDistX = 350 * Fi
                Me.m_CableSetPier2.BackSpanSet.EndDistX = 350 * Fi
                'update pylon
                Dim TempAF As cPylonAFrame = CType(Me.Pylon1, cPylonAFrame)
                With TempAF
                    .BeamBotDepth = 12 * Fi
                    .BeamBotWidth = 12 * Fi
                    .BeamBotHeight = 60 * Fi
                End With
                With CType(Me.Pylon2, cPylonAFrame)
                    .BeamBotDepth = 12 * Fi
                    .BeamBotWidth = 12 * Fi
                    .BeamBotHeight = 60 * Fi
                End With
                '*** pier height section
                Dim TempPier As cPierRectSolid
                ' Metric heights from index 0 to index 3 are 30, 55, 55 and 70 m.
                TempPier = CType(Me.m_PiersStart(3), cPierRectSolid)
                TempPier.TotalHeight = 70 * Fi
                TempPier = CType(Me.m_PiersStart(2), cPierRectSolid)
                TempPier.TotalHeight = 55 * Fi
                TempPier = CType(Me.m_PiersStart(1), cPierRectSolid)
                TempPier.TotalHeight = 55 * Fi
                TempPier = CType(Me.m_PiersStart(0), cPierRectSolid)
                TempPier.TotalHeight = 30 * Fi
                '
                TempPier = CType(Me.m_PiersEnd(3), cPierRectSolid)
                TempPier.TotalHeight = 70 * Fi
                TempPier = CType(Me.m_PiersEnd(2), cPierRectSolid)
                TempPier.TotalHeight = 55 * Fi
                TempPier = CType(Me.m_PiersEnd(1), cPierRectSolid)
                TempPier.TotalHeight = 55 * Fi
                TempPier = CType(Me.m_PiersEnd(0), cPierRectSolid)
                TempPier.TotalHeight = 30 * Fi
        End Select
    End Sub


    ''' <summary>
    ''' Test model 5: double-plane fan stays on diamond pylons, with two piers per side.
    ''' </summary>
    Public Sub InitModel5()
        '*****************************************************************************************************
        '** Define conversion factor using OAPI
        '** NOTE: Default database units dimensions are in mm,
        '**      and default load units are KN, the database is NOT ineterrogated by this code, if the
        '**      database units are changed then the new units will be interrogated to define new geometry
        '** Preview form also uses working unit of mm
        '*****************************************************************************************************
        Dim Fi As Double = xApp.ApproxLFactor
        Select Case Common.xApp.WorkUnits.DBLengthUnit
            Case Common.eLengthUnitType.Inch, Common.eLengthUnitType.Ft 'Inch, feet
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.Ft Then
                    Fi = 1.0 / 12.0
                Else
                    Fi = 1.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 600 * Fi

                Me.m_SpanL1 = 15000 * Fi
                Me.m_SpanLC = 31008 * Fi
                Me.m_SpanL2 = 15000 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 2004 * Fi
                Me.m_MidHc = 3000 * Fi
                Me.m_EndH2 = 2004 * Fi

                'Deck width and pier shape
                Me.m_DeckW = 1008 * Fi
                Me.m_DeckH = 120 * Fi

                Me.m_LaneWidth = 120 * Fi

                'Pile length
                Me.m_PileDepth = 9000 * Fi

                'Define the height
                Me.m_PylonHeight = 7874 * Fi
            Case Common.eLengthUnitType.m, Common.eLengthUnitType.cm, Common.eLengthUnitType.mm 'm, cm, mm
                'set the conversion factor done in the preview form
                If Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.m Then
                    Fi = 1.0
                ElseIf Common.xApp.WorkUnits.DBLengthUnit = Common.eLengthUnitType.cm Then
                    Fi = 100.0
                Else
                    Fi = 1000.0
                End If
                '******* Define the default data *******
                'Span Distance
                Me.m_DeckZ = 15 * Fi

                Me.m_SpanL1 = 390 * Fi
                Me.m_SpanLC = 800 * Fi
                Me.m_SpanL2 = 390 * Fi
                'Deck end to toop of pier
                Me.m_StartH1 = 56 * Fi
                Me.m_MidHc = 70 * Fi
                Me.m_EndH2 = 56 * Fi
                'Deck width and pier shape
                Me.m_DeckW = 30 * Fi
                Me.m_DeckH = 3 * Fi

                Me.m_LaneWidth = 3.2 * Fi
                'Pylon
                Me.m_PylonHeight = 200 * Fi

                'Pile Length
                Me.m_PileDepth = 40 * Fi
        End Select
        'deck cross section
        Me.m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        Me.m_Nlanes = 6
        'Stay cables
        Me.m_EndNPlanes = StayCablePlanes.DoublePlane
        Me.m_MainNPlanes = StayCablePlanes.DoublePlane
        Me.m_CablePattern = StayCablePatternTypes.Fan
        'Pylons
        Me.m_PylonType = BridgePylonTypes.DiamondFrame
        Me.m_PylonFootingType = ePylonFoundationTypes.Footing
        'Pier shape
        Me.m_PierType = BridgePierType.eRectSolid
        Me.m_PierFootingType = ePierFoundationTypes.Footing
        Me.m_NPiersLeft = 2
        Me.m_NPiersRight = 2

        '##################################################################
        'Initialize the project
        '***** Define all the objects *****
        'Pylons, deck and cable object
        Me.m_Deck = New cBridgeDeck
        Me.m_CableSetPier1 = New cStayCablePatternSet
        Me.m_Pylon1 = New cPylon
        Me.m_PylonFtngs1 = New cBridgeComponents

        '***** Each Pier Object *****
        'start pier object
        Me.m_PiersStart = New cBridgeComponents
        Me.m_PierFtngsStart = New cBridgeComponents

        '***** Second pier section *****
        Me.m_CableSetPier2 = New cStayCablePatternSet
        Me.m_Pylon2 = New cPylon
        Me.m_PylonFtngs2 = New cBridgeComponents
        '***** Each Pier Object *****
        'Pier object
        Me.m_PiersEnd = New cBridgeComponents
        Me.m_PierFtngsEnd = New cBridgeComponents

        '***** all objects, used by the engine, collection object *****
        Me.m_Objects = New cBridgeComponents
        Me.m_Materials = 0
    End Sub
End Class
