' Sets up preset two-tower cable-stayed bridge test models by writing fixed numbers into the
' shared fields and components of cCableStayedBridgeTwoTowrs. The InitModel methods choose span,
' height, deck, pylon and pile dimensions, then the deck, cable pattern, pylon, pier and
' foundation types and the pier counts, and finally assign new component objects to the deck,
' cable set, pylon, footing and pier fields. The UpdateTestModel methods adjust cable counts,
' cable distances, pier, pylon and footing sizes on components that must already exist, reading
' them by collection index and converting them to concrete types. Every method reads
' xApp.WorkUnits.DBLengthUnit and multiplies base numbers, inches for English units and meters for
' SI, by a factor L, so one preset serves every supported length unit.
Imports ZENLELIX.MathUtil
Imports ZENLELIX.ZenvoTia
Imports ZenleLix.NAUtil.Common
Imports ZenleLix.NAUtil
Imports LorbeTor
Imports SharpDX
Imports SharpDX.Direct3D11
Imports ZENLELIX.ExtendedTemplates.cTemplatesManager

Partial Public Class cCableStayedBridgeTwoTowrs

    Inherits cObjectsModel

#Region " Components "
    'Bridge Deck and Accessory Objects

    'starting side
    'end side

    'additional objects

    'materials

#End Region   'components

#Region " Instance Methods "

    'Sets model parameters for test model 5
    Private Sub UpdateTestModel5()
        ' The implicit conversion to cGirderSlabDeck is checked at run time, so if m_Deck holds an
        ' object of another type an InvalidCastException is raised here, before any cable count is
        ' changed.
        Dim deck As cGirderSlabDeck = m_Deck

        'Cable Sets
        m_CableSetPier1.MainSpanSet.NCables = 15

        ' Like the main-span count above, these counts are assigned before the unit Select Case,
        ' so they take effect even when the length unit is Unspecified and no dimension below is
        ' touched.
        m_CableSetPier1.BackSpanSet.NCables = 15

        m_CableSetPier2.MainSpanSet.NCables = 15
        m_CableSetPier2.BackSpanSet.NCables = 15

        ' L starts from ApproxLFactor, but the Inches/Feet and SI branches both overwrite it with
        ' an exact factor, so the preset numbers below are read as inches for English units and as
        ' meters for SI units.
        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        ' Unspecified, and any unit value not listed, matches no branch with code, so no distance
        ' or pylon size is changed and the components keep the values they already had.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    ' In Visual Basic the / operator always gives a Double, so 1 / 12 is about
                    ' 0.0833 rather than integer zero; 12000 inches times this factor becomes 1000
                    ' feet.
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                ' Both piers get the same end distance on the back and main spans, e.g. 12000 *
                ' 1.0 = 12000 in, or 12000 * (1 / 12) = 1000 ft.
                m_CableSetPier1.BackSpanSet.EndDistX = 12000 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 12000 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 12000 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 12000 * L

                'Pylon
                Dim pylon1_ As cPylonDiamondFrame = Pylon1
                ' Pylon1 is converted to cPylonDiamondFrame, so it must hold that type at run
                ' time; otherwise an InvalidCastException stops the method after the cable
                ' distances have already been written.
                pylon1_.BeamBotDepth = 480 * L
                pylon1_.BeamBotWidth = 480 * L
                pylon1_.BeamBotHeight = 2400 * L

                ' Pylon2 goes through the same run-time conversion and gets the same beam numbers,
                ' 480 in (40 ft) for depth and width and 2400 in (200 ft) for height.
                Dim pylon2_ As cPylonDiamondFrame = Pylon2
                pylon2_.BeamBotDepth = 480 * L
                pylon2_.BeamBotWidth = 480 * L
                pylon2_.BeamBotHeight = 2400 * L

                'Pylon Cross Section
                'Legs
                Dim pylon1d_ As cPylonDiamondFrame = Pylon1
                ' pylon1d_ is read from Pylon1 again, so it refers to the object that property
                ' returns; the leg section is 600 by 804 in (50 by 67 ft) at the mid and both
                ' bottom positions.
                pylon1d_.XSWidthMid1 = 600 * L
                pylon1d_.XSDepthMid1 = 804 * L
                pylon1d_.XSWidthBot1 = 600 * L
                pylon1d_.XSDepthBot1 = 804 * L
                pylon1d_.XSWidthBot2 = 600 * L
                pylon1d_.XSDepthBot2 = 804 * L

                Dim pylon2d_ As cPylonDiamondFrame = Pylon2
                pylon2d_.XSWidthMid1 = 600 * L
                pylon2d_.XSDepthMid1 = 804 * L
                pylon2d_.XSWidthBot1 = 600 * L
                pylon2d_.XSDepthBot1 = 804 * L
                pylon2d_.XSWidthBot2 = 600 * L
                pylon2d_.XSDepthBot2 = 804 * L

            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters

                ' Meters are the base for the SI numbers: Centimeters multiply by 100 and
                ' Millimeters, reached through the Else, by 1000, so 380 m becomes 38000 cm or
                ' 380000 mm.
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' Unlike the English branch, the end distances differ by span here: 300 base units
                ' on the back span and 380 on the main span, each scaled by L.
                m_CableSetPier1.BackSpanSet.EndDistX = 300 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 380 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 300 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 380 * L

                'Pylon
                Dim pylon1_ As cPylonDiamondFrame = Pylon1
                ' With L = 1000 for millimeters, a depth of 12 becomes 12000 and a BeamBotHeight
                ' of 60 becomes 60000.
                pylon1_.BeamBotDepth = 12 * L
                pylon1_.BeamBotWidth = 12 * L
                pylon1_.BeamBotHeight = 60 * L

                Dim pylon2_ As cPylonDiamondFrame = Pylon2
                pylon2_.BeamBotDepth = 12 * L
                pylon2_.BeamBotWidth = 12 * L
                pylon2_.BeamBotHeight = 60 * L

                'Pylon Cross Section
                'Legs
                Dim pylon1d_ As cPylonDiamondFrame = Pylon1
                ' The leg section is 15 by 20 base units at the mid and both bottom positions,
                ' e.g. 1500 by 2000 in centimeters.
                pylon1d_.XSWidthMid1 = 15 * L
                pylon1d_.XSDepthMid1 = 20 * L
                pylon1d_.XSWidthBot1 = 15 * L
                pylon1d_.XSDepthBot1 = 20 * L
                pylon1d_.XSWidthBot2 = 15 * L
                pylon1d_.XSDepthBot2 = 20 * L

                Dim pylon2d_ As cPylonDiamondFrame = Pylon2
                pylon2d_.XSWidthMid1 = 15 * L
                pylon2d_.XSDepthMid1 = 20 * L
                pylon2d_.XSWidthBot1 = 15 * L
                pylon2d_.XSDepthBot1 = 20 * L
                pylon2d_.XSWidthBot2 = 15 * L
                pylon2d_.XSDepthBot2 = 20 * L

        End Select

    End Sub

    'initializes Cable-Stayed Bridge Design Template Model 6
    Public Sub InitModel6()

        'set units
        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        ' The span, height, deck and pylon fields are written only in the two unit branches; with
        ' Unspecified or another unit they keep their previous values, while the type choices and
        ' new components below are still applied.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet 'english units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                ' English presets are in inches: with feet, 24000 * (1 / 12) gives a 2000 ft side
                ' span and 40008 / 12 gives 3334 ft for the center span.
                m_DeckZ = 600 * L
                m_SpanL1 = 24000 * L
                m_SpanLC = 40008 * L
                m_SpanL2 = 24000 * L

                ' m_StartH1 and m_EndH2 are equal in both unit branches of this model, unlike
                ' models 7 and 8, where the end value is smaller than the start value.
                m_StartH1 = 2004 * L
                m_MidHc = 6000 * L
                m_EndH2 = 2004 * L

                m_DeckW = 3000 * L
                m_DeckH = 120 * L
                m_LaneWidth = 120 * L

                m_PylonHeight = 16008 * L

                m_PileDepth = 2004 * L
            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters 'SI units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' SI presets are in meters; for centimeters, a 600 m side span becomes 60000 and
                ' the 3.2 m lane width becomes 320.
                m_DeckZ = 15 * L
                m_SpanL1 = 600 * L
                m_SpanLC = 900 * L
                m_SpanL2 = 600 * L

                m_StartH1 = 56 * L
                m_MidHc = 150 * L
                m_EndH2 = 56 * L

                m_DeckW = 80 * L
                m_DeckH = 3 * L
                m_LaneWidth = 3.2 * L

                m_PylonHeight = 400 * L

                m_PileDepth = 40 * L
        End Select

        'deck properties
        m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        ' These choices are made after the Select Case, so they are applied for every length unit,
        ' including Unspecified.
        m_Nlanes = 6
        m_EndNPlanes = StayCablePlanes.SinglePlane
        m_MainNPlanes = StayCablePlanes.SinglePlane
        m_CablePattern = StayCablePatternTypes.Parallel

        'pylon
        m_PylonType = BridgePylonTypes.SingleLeg
        m_PylonFootingType = ePylonFoundationTypes.Footing

        'piers:
        m_PierType = BridgePierType.eCircularSolid
        m_PierFootingType = ePierFoundationTypes.Footing
        ' UpdateTestModel6 reads three circular pier items on each side, Item(0) to Item(2), which
        ' matches these counts and the eCircularSolid pier type chosen above.
        m_NPiersLeft = 3
        m_NPiersRight = 3


        '************************************************************************
        'create components:
        '************************************************************************

        'main deck object
        m_Deck = New cBridgeDeck

        'cable sets
        m_CableSetPier1 = New cStayCablePatternSet

        ' Each tower gets a new cPylon together with its own pylon footing, pier and pier footing
        ' collections; the start side uses the 1 and Start fields, and assigning them replaces any
        ' objects a previous model left in these fields.
        m_Pylon1 = New cPylon
        m_PylonFtngs1 = New cBridgeComponents
        m_PiersStart = New cBridgeComponents
        m_PierFtngsStart = New cBridgeComponents

        ' The end side mirrors the start side field for field, so both towers begin with the same
        ' kinds of containers.
        m_CableSetPier2 = New cStayCablePatternSet
        m_Pylon2 = New cPylon
        m_PylonFtngs2 = New cBridgeComponents
        m_PiersEnd = New cBridgeComponents
        m_PierFtngsEnd = New cBridgeComponents

        'miscellaneous objects
        m_Objects = New cBridgeComponents

        'materials used to create the model
        m_Materials = 0.0

    End Sub

    'Sets model parameters for test model 6
    Private Sub UpdateTestModel6()

        ' Twenty cables per span set on both pylons; as in model 5, these are set before the unit
        ' check, so they apply for any length unit.
        m_CableSetPier1.MainSpanSet.NCables = 20
        m_CableSetPier1.BackSpanSet.NCables = 20
        m_CableSetPier2.MainSpanSet.NCables = 20
        m_CableSetPier2.BackSpanSet.NCables = 20

        ' As in the other methods, L becomes 1 or 1 / 12 for English units and 1, 100 or 1000 for
        ' SI units; an Unspecified unit leaves every dimension below unchanged.
        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                ' The back span ends at 16008 in (1334 ft) and the main span at 17604 in (1467
                ' ft), while the start distance and start height share 3204 in (267 ft).
                m_CableSetPier1.BackSpanSet.EndDistX = 16008 * L
                m_CableSetPier1.BackSpanSet.StartDistX = 3204 * L
                m_CableSetPier1.BackSpanSet.StartHeight = 3204 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 17604 * L
                m_CableSetPier1.MainSpanSet.StartDistX = 3204 * L
                m_CableSetPier1.MainSpanSet.StartHeight = 3204 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 16008 * L
                m_CableSetPier2.BackSpanSet.StartDistX = 3204 * L
                m_CableSetPier2.BackSpanSet.StartHeight = 3204 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 17604 * L
                m_CableSetPier2.MainSpanSet.StartDistX = 3204 * L
                m_CableSetPier2.MainSpanSet.StartHeight = 3204 * L

                'Pier Geometry
                Dim pier1c As cPierCircularSolid = m_PiersStart.Item(0)
                ' m_PiersStart must already hold at least three items, each convertible to
                ' cPierCircularSolid; otherwise the indexing or the run-time conversion fails
                ' partway through, leaving the values already written in place.
                pier1c.TotalHeight = 6000 * L
                ' XSDiaBot and XSDiaTop are given the same value, 804 in (67 ft), for every pier
                ' in this branch.
                pier1c.XSDiaBot = 804 * L
                pier1c.XSDiaTop = 804 * L

                Dim pier2c As cPierCircularSolid = m_PiersStart.Item(1)
                pier2c.TotalHeight = 6000 * L
                pier2c.XSDiaBot = 804 * L
                pier2c.XSDiaTop = 804 * L

                Dim pier3c As cPierCircularSolid = m_PiersStart.Item(2)
                pier3c.TotalHeight = 6000 * L
                pier3c.XSDiaBot = 804 * L
                pier3c.XSDiaTop = 804 * L

                ' The end-side piers are taken in reverse index order, 2 down to 0; since all
                ' three get the same height and diameters, the order does not change the result.
                pier1c = m_PiersEnd.Item(2)
                pier1c.TotalHeight = 6000 * L
                pier1c.XSDiaBot = 804 * L
                pier1c.XSDiaTop = 804 * L

                pier2c = m_PiersEnd.Item(1)
                pier2c.TotalHeight = 6000 * L
                pier2c.XSDiaBot = 804 * L
                pier2c.XSDiaTop = 804 * L

                pier3c = m_PiersEnd.Item(0)
                pier3c.TotalHeight = 6000 * L
                pier3c.XSDiaBot = 804 * L
                pier3c.XSDiaTop = 804 * L

                'Pylon Geometry
                'Footing Height
                Dim ftng1 As cFooting
                ' Only the first footing of each pylon is sized, with a 2004 by 2004 in plan (167
                ' by 167 ft) and an 804 in (67 ft) thickness; Item(0) must exist and be
                ' convertible to cFooting.
                ftng1 = m_PylonFtngs1.Item(0)
                Dim footing1 As cFooting = ftng1
                footing1.LengthLx = 2004 * L
                footing1.LengthLy = 2004 * L
                footing1.TotalThickness = 804 * L

                Dim ftng2 As cFooting
                ftng2 = m_PylonFtngs2.Item(0)
                Dim footing2 As cFooting = ftng2
                footing2.LengthLx = 2004 * L
                footing2.LengthLy = 2004 * L
                footing2.TotalThickness = 804 * L

            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' SI values: the back span ends at 400 m and the main span at 440 m, so for
                ' millimeters the main span value is 440 * 1000 = 440000.
                m_CableSetPier1.BackSpanSet.EndDistX = 400 * L
                m_CableSetPier1.BackSpanSet.StartDistX = 80 * L
                m_CableSetPier1.BackSpanSet.StartHeight = 80 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 440 * L
                m_CableSetPier1.MainSpanSet.StartDistX = 80 * L
                m_CableSetPier1.MainSpanSet.StartHeight = 80 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 400 * L
                m_CableSetPier2.BackSpanSet.StartDistX = 80 * L
                m_CableSetPier2.BackSpanSet.StartHeight = 80 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 440 * L
                m_CableSetPier2.MainSpanSet.StartDistX = 80 * L
                m_CableSetPier2.MainSpanSet.StartHeight = 80 * L

                'Pier Geometry
                Dim pier1c As cPierCircularSolid = m_PiersStart.Item(0)
                ' In SI units every pier is 150 m tall with 20 m diameters at the top and bottom,
                ' e.g. 150000 by 20000 in millimeters.
                pier1c.TotalHeight = 150 * L
                pier1c.XSDiaBot = 20 * L
                pier1c.XSDiaTop = 20 * L

                Dim pier2c As cPierCircularSolid = m_PiersStart.Item(1)
                pier2c.TotalHeight = 150 * L
                pier2c.XSDiaBot = 20 * L
                pier2c.XSDiaTop = 20 * L

                Dim pier3c As cPierCircularSolid = m_PiersStart.Item(2)
                pier3c.TotalHeight = 150 * L
                pier3c.XSDiaBot = 20 * L
                pier3c.XSDiaTop = 20 * L

                ' The same reverse order, 2 down to 0, is used on the end side here, again with no
                ' effect on the values.
                pier1c = m_PiersEnd.Item(2)
                pier1c.TotalHeight = 150 * L
                pier1c.XSDiaBot = 20 * L
                pier1c.XSDiaTop = 20 * L

                pier2c = m_PiersEnd.Item(1)
                pier2c.TotalHeight = 150 * L
                pier2c.XSDiaBot = 20 * L
                pier2c.XSDiaTop = 20 * L

                pier3c = m_PiersEnd.Item(0)
                pier3c.TotalHeight = 150 * L
                pier3c.XSDiaBot = 20 * L
                pier3c.XSDiaTop = 20 * L

                'Pylon Geometry
                'Footing Height
                Dim ftng1 As cFooting
                ' The pylon footings are 50 by 50 m with a 20 m thickness; in centimeters that is
                ' 5000 by 5000 by 2000.
                ftng1 = m_PylonFtngs1.Item(0)
                Dim footing1 As cFooting = ftng1
                footing1.LengthLx = 50 * L
                footing1.LengthLy = 50 * L
                footing1.TotalThickness = 20 * L

                Dim ftng2 As cFooting
                ftng2 = m_PylonFtngs2.Item(0)
                Dim footing2 As cFooting = ftng2
                footing2.LengthLx = 50 * L
                footing2.LengthLy = 50 * L
                footing2.TotalThickness = 20 * L

        End Select

    End Sub

    'initializes Cable-Stayed Bridge Design Template Model 7
    Public Sub InitModel7()

        'set units
        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        ' The unit handling is the same as in InitModel6; only the preset numbers and the chosen
        ' types differ.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet 'english units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                ' For feet, 31008 / 12 gives a 2584 ft center span, and the pylon height below,
                ' 22008 / 12, gives 1834 ft.
                m_DeckZ = 600 * L
                m_SpanL1 = 24000 * L
                m_SpanLC = 31008 * L
                m_SpanL2 = 24000 * L

                ' The end value, 804 in, is smaller than the start value, 1008 in, so the two ends
                ' of this model differ.
                m_StartH1 = 1008 * L
                m_MidHc = 6000 * L
                m_EndH2 = 804 * L

                m_DeckW = 4008 * L
                m_DeckH = 120 * L
                m_LaneWidth = 120 * L

                m_PylonHeight = 22008 * L

                m_PileDepth = 2004 * L
            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters 'SI units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' The pylon height is 550 m here; with millimeters, L = 1000 turns it into 550000.
                m_DeckZ = 15 * L
                m_SpanL1 = 600 * L
                m_SpanLC = 800 * L
                m_SpanL2 = 600 * L

                m_StartH1 = 25 * L
                m_MidHc = 150 * L
                m_EndH2 = 20 * L

                m_DeckW = 100 * L
                m_DeckH = 3 * L
                m_LaneWidth = 3.2 * L

                m_PylonHeight = 550 * L

                m_PileDepth = 40 * L
        End Select

        'deck properties
        m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        m_Nlanes = 6
        m_EndNPlanes = StayCablePlanes.SinglePlane
        m_MainNPlanes = StayCablePlanes.SinglePlane
        ' The harp pattern and A-frame pylons replace model 6's parallel pattern and single leg;
        ' UpdateTestModel7 converts Pylon1 and Pylon2 to cPylonAFrame, which matches this choice.
        m_CablePattern = StayCablePatternTypes.Harp

        'pylon
        m_PylonType = BridgePylonTypes.AFrame
        m_PylonFootingType = ePylonFoundationTypes.Footing

        'piers:
        m_PierType = BridgePierType.eRectSolid
        m_PierFootingType = ePierFoundationTypes.Footing
        ' Four piers per side here, matching the Item(0) to Item(3) indexing in UpdateTestModel7.
        m_NPiersLeft = 4
        m_NPiersRight = 4


        '************************************************************************
        'create components:
        '************************************************************************

        'main deck object
        m_Deck = New cBridgeDeck

        'cable sets
        m_CableSetPier1 = New cStayCablePatternSet

        m_Pylon1 = New cPylon
        m_PylonFtngs1 = New cBridgeComponents
        m_PiersStart = New cBridgeComponents
        m_PierFtngsStart = New cBridgeComponents

        m_CableSetPier2 = New cStayCablePatternSet
        m_Pylon2 = New cPylon
        m_PylonFtngs2 = New cBridgeComponents
        m_PiersEnd = New cBridgeComponents
        m_PierFtngsEnd = New cBridgeComponents

        'miscellaneous objects
        m_Objects = New cBridgeComponents

        'materials used to create the model
        m_Materials = 0.0

    End Sub

    'Sets model parameters for test model 7
    Private Sub UpdateTestModel7()


        ' Ten cables per span set; these are assigned before the unit check, so an Unspecified
        ' unit still changes them.
        m_CableSetPier1.MainSpanSet.NCables = 10
        m_CableSetPier1.BackSpanSet.NCables = 10
        m_CableSetPier2.MainSpanSet.NCables = 10
        m_CableSetPier2.BackSpanSet.NCables = 10

        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                ' Start distances are set, but unlike model 6 the start heights are not, so the
                ' cable sets keep whatever start heights they already hold.
                m_CableSetPier1.BackSpanSet.EndDistX = 16008 * L
                m_CableSetPier1.BackSpanSet.StartDistX = 2004 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 15600 * L
                m_CableSetPier1.MainSpanSet.StartDistX = 2004 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 16008 * L
                m_CableSetPier2.BackSpanSet.StartDistX = 2004 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 15600 * L
                m_CableSetPier2.MainSpanSet.StartDistX = 2004 * L

                'Pier Geometry
                Dim pier1 As cPierRectSolid
                ' Only TotalHeight is changed for these rectangular piers; Item(0) to Item(3) must
                ' exist and be convertible to cPierRectSolid, otherwise an index error or an
                ' InvalidCastException occurs.
                pier1 = m_PiersStart.Item(0)
                pier1.TotalHeight = 6000 * L

                Dim pier2 As cPierRectSolid
                pier2 = m_PiersStart.Item(1)
                pier2.TotalHeight = 6000 * L

                Dim pier3 As cPierRectSolid
                pier3 = m_PiersStart.Item(2)
                pier3.TotalHeight = 6000 * L

                Dim pier4 As cPierRectSolid
                pier4 = m_PiersStart.Item(3)
                pier4.TotalHeight = 6000 * L

                ' The end side is again walked in reverse, 3 down to 0, with the same 6000 in (500
                ' ft) height for every pier.
                pier1 = m_PiersEnd.Item(3)
                pier1.TotalHeight = 6000 * L

                pier2 = m_PiersEnd.Item(2)
                pier2.TotalHeight = 6000 * L

                pier3 = m_PiersEnd.Item(1)
                pier3.TotalHeight = 6000 * L

                pier4 = m_PiersEnd.Item(0)
                pier4.TotalHeight = 6000 * L

                'Pylon Geometry
                Dim pylona1 As cPylonAFrame = Pylon1
                ' Pylon1 must be a cPylonAFrame at run time; LowerHeight below equals the
                ' m_PylonHeight that InitModel7 sets, 22008 in or 550 m, and BeamBotHeight is 5208
                ' in (434 ft).
                pylona1.BeamBotWidth = 804 * L
                pylona1.BeamBotHeight = 5208 * L
                pylona1.BeamBotDepth = 804 * L
                ' The upper section goes from 600 in at the bottom to 408 in at the top, which is
                ' 50 ft to 34 ft.
                pylona1.XSDepthTopUpper = 408 * L
                pylona1.XSWidthTopUpper = 408 * L
                pylona1.XSDepthBotUpper = 600 * L
                pylona1.XSWidthBotUpper = 600 * L
                ' The leg depth is the same at the bottom and at the top.
                pylona1.XSDepthBot = 600 * L
                pylona1.XSWidthBot = 600 * L
                pylona1.XSWidthTop = 600 * L
                pylona1.XSDepthTop = 600 * L
                pylona1.LowerHeight = 22008 * L
                ' WidthBot of 8004 in is 667 ft; the SI branch sets the same field to 200 m.
                pylona1.WidthBot = 8004 * L

                Dim pylona2 As cPylonAFrame = Pylon2
                pylona2.BeamBotWidth = 804 * L
                pylona2.BeamBotHeight = 5208 * L
                pylona2.BeamBotDepth = 804 * L
                pylona2.XSDepthTopUpper = 408 * L
                pylona2.XSWidthTopUpper = 408 * L
                pylona2.XSDepthBotUpper = 600 * L
                pylona2.XSWidthBotUpper = 600 * L
                pylona2.XSDepthBot = 600 * L
                pylona2.XSWidthBot = 600 * L
                pylona2.XSWidthTop = 600 * L
                pylona2.XSDepthTop = 600 * L
                pylona2.LowerHeight = 22008 * L
                pylona2.WidthBot = 8004 * L


                'Pylon Footings
                Dim ftng1 As cFooting
                ' Two footings per pylon are sized, so Item(0) and Item(1) of each collection must
                ' exist; each is 2808 by 4008 in (234 by 334 ft), and the thickness is left
                ' unchanged.
                ftng1 = m_PylonFtngs1.Item(0)
                Dim footing1 As cFooting = ftng1
                footing1.LengthLx = 2808 * L
                footing1.LengthLy = 4008 * L

                Dim ftng2 As cFooting
                ' Despite its name, ftng2 is the second footing of pylon 1, taken from
                ' m_PylonFtngs1; ftng2_1 and ftng2_2 below are the footings of pylon 2.
                ftng2 = m_PylonFtngs1.Item(1)
                Dim footing2 As cFooting = ftng2
                footing2.LengthLx = 2808 * L
                footing2.LengthLy = 4008 * L

                Dim ftng2_1 As cFooting
                ftng2_1 = m_PylonFtngs2.Item(0)
                Dim footing2_1 As cFooting = ftng2_1
                footing2_1.LengthLx = 2808 * L
                footing2_1.LengthLy = 4008 * L

                Dim ftng2_2 As cFooting
                ftng2_2 = m_PylonFtngs2.Item(1)
                Dim footing2_2 As cFooting = ftng2_2
                footing2_2.LengthLx = 2808 * L
                footing2_2.LengthLy = 4008 * L

            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' The back span end distance, 400 m, exceeds the main span's 390 m, and both span
                ' sets use a StartDistX of 50 m.
                m_CableSetPier1.BackSpanSet.EndDistX = 400 * L
                m_CableSetPier1.BackSpanSet.StartDistX = 50 * L
                m_CableSetPier1.MainSpanSet.EndDistX = 390 * L
                m_CableSetPier1.MainSpanSet.StartDistX = 50 * L

                m_CableSetPier2.BackSpanSet.EndDistX = 400 * L
                m_CableSetPier2.BackSpanSet.StartDistX = 50 * L
                m_CableSetPier2.MainSpanSet.EndDistX = 390 * L
                m_CableSetPier2.MainSpanSet.StartDistX = 50 * L

                'Pier Geometry
                Dim pier1 As cPierRectSolid
                ' All eight piers are 150 m tall in SI units, which is 150000 in millimeters.
                pier1 = m_PiersStart.Item(0)
                pier1.TotalHeight = 150 * L

                Dim pier2 As cPierRectSolid
                pier2 = m_PiersStart.Item(1)
                pier2.TotalHeight = 150 * L

                Dim pier3 As cPierRectSolid
                pier3 = m_PiersStart.Item(2)
                pier3.TotalHeight = 150 * L

                Dim pier4 As cPierRectSolid
                pier4 = m_PiersStart.Item(3)
                pier4.TotalHeight = 150 * L

                pier1 = m_PiersEnd.Item(3)
                pier1.TotalHeight = 150 * L

                pier2 = m_PiersEnd.Item(2)
                pier2.TotalHeight = 150 * L

                pier3 = m_PiersEnd.Item(1)
                pier3.TotalHeight = 150 * L

                pier4 = m_PiersEnd.Item(0)
                pier4.TotalHeight = 150 * L

                'Pylon Geometry
                Dim pylona1 As cPylonAFrame = Pylon1
                ' The SI pylon uses 20 by 20 for the beam section at a BeamBotHeight of 130, an
                ' upper section from 15 down to 10, and 15 for every leg dimension.
                pylona1.BeamBotWidth = 20 * L
                pylona1.BeamBotHeight = 130 * L
                pylona1.BeamBotDepth = 20 * L
                pylona1.XSDepthTopUpper = 10 * L
                pylona1.XSWidthTopUpper = 10 * L
                pylona1.XSDepthBotUpper = 15 * L
                pylona1.XSWidthBotUpper = 15 * L
                pylona1.XSDepthBot = 15 * L
                pylona1.XSWidthBot = 15 * L
                pylona1.XSWidthTop = 15 * L
                pylona1.XSDepthTop = 15 * L
                ' LowerHeight of 550 equals the m_PylonHeight that InitModel7 sets for SI units,
                ' so changing one without the other makes them disagree.
                pylona1.LowerHeight = 550 * L
                pylona1.WidthBot = 200 * L

                Dim pylona2 As cPylonAFrame = Pylon2
                pylona2.BeamBotWidth = 20 * L
                pylona2.BeamBotHeight = 130 * L
                pylona2.BeamBotDepth = 20 * L
                pylona2.XSDepthTopUpper = 10 * L
                pylona2.XSWidthTopUpper = 10 * L
                pylona2.XSDepthBotUpper = 15 * L
                pylona2.XSWidthBotUpper = 15 * L
                pylona2.XSDepthBot = 15 * L
                pylona2.XSWidthBot = 15 * L
                pylona2.XSWidthTop = 15 * L
                pylona2.XSDepthTop = 15 * L
                pylona2.LowerHeight = 550 * L
                pylona2.WidthBot = 200 * L


                'Pylon Footings
                Dim ftng1 As cFooting
                ' The footings are 70 by 100 m in SI units, which is 7000 by 10000 in centimeters.
                ftng1 = m_PylonFtngs1.Item(0)
                Dim footing1 As cFooting = ftng1
                footing1.LengthLx = 70 * L
                footing1.LengthLy = 100 * L

                Dim ftng2 As cFooting
                ftng2 = m_PylonFtngs1.Item(1)
                Dim footing2 As cFooting = ftng2
                footing2.LengthLx = 70 * L
                footing2.LengthLy = 100 * L

                Dim ftng2_1 As cFooting
                ftng2_1 = m_PylonFtngs2.Item(0)
                Dim footing2_1 As cFooting = ftng2_1
                footing2_1.LengthLx = 70 * L
                footing2_1.LengthLy = 100 * L

                Dim ftng2_2 As cFooting
                ftng2_2 = m_PylonFtngs2.Item(1)
                Dim footing2_2 As cFooting = ftng2_2
                footing2_2.LengthLx = 70 * L
                footing2_2.LengthLy = 100 * L
        End Select

    End Sub

    'initializes Cable-Stayed Bridge Design Template Model 8
    Public Sub InitModel8()

        'set units
        Dim L As Double = ZENLELIX.NAUtil.Common.xApp.ApproxLFactor()
        ' The unit handling again matches InitModel6: an English or SI unit picks the factor, and
        ' any other unit leaves these fields untouched.
        Select Case ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit
            Case eLengthUnitType.Unspecified

            Case eLengthUnitType.Inches, eLengthUnitType.Feet 'english units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Feet Then
                    L = 1 / 12
                Else
                    L = 1.0
                End If
                m_DeckZ = 600 * L
                ' For feet, 20004 / 12 gives 1667 ft side spans and 48000 / 12 gives a 4000 ft
                ' center span.
                m_SpanL1 = 20004 * L
                m_SpanLC = 48000 * L
                m_SpanL2 = 20004 * L

                m_StartH1 = 1008 * L
                m_MidHc = 4008 * L
                m_EndH2 = 804 * L

                m_DeckW = 2400 * L
                m_DeckH = 120 * L
                m_LaneWidth = 120 * L

                ' The pylon height of 12000 in is 1000 ft, and the pile depth of 1608 in is 134
                ' ft.
                m_PylonHeight = 12000 * L

                m_PileDepth = 1608 * L
            Case eLengthUnitType.Millimeters, eLengthUnitType.Centimeters, eLengthUnitType.Meters 'SI units
                If ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Meters Then
                    L = 1.0
                ElseIf ZENLELIX.NAUtil.Common.xApp.WorkUnits.DBLengthUnit = eLengthUnitType.Centimeters Then
                    L = 100
                Else
                    L = 1000
                End If
                ' In SI units, a 1220 m center span sits between 500 m side spans, with a 300 m
                ' pylon and a 60 m deck width.
                m_DeckZ = 15 * L
                m_SpanL1 = 500 * L
                m_SpanLC = 1220 * L
                m_SpanL2 = 500 * L

                m_StartH1 = 25 * L
                m_MidHc = 100 * L
                m_EndH2 = 20 * L

                m_DeckW = 60 * L
                m_DeckH = 3 * L
                m_LaneWidth = 3.2 * L

                m_PylonHeight = 300 * L

                m_PileDepth = 40 * L
        End Select

        'deck properties
        m_DeckXSType = BridgeDeckXSTypes.BeamSlab
        m_Nlanes = 6
        m_EndNPlanes = StayCablePlanes.SinglePlane
        m_MainNPlanes = StayCablePlanes.SinglePlane
        m_CablePattern = StayCablePatternTypes.Harp

        'pylon
        m_PylonType = BridgePylonTypes.AFrame
        ' Model 8 is the only one of these init methods that picks PileGroup for the pylon
        ' foundation; the piers still use footings.
        m_PylonFootingType = ePylonFoundationTypes.PileGroup

        'piers:
        m_PierType = BridgePierType.eRectSolid
        m_PierFootingType = ePierFoundationTypes.Footing
        ' Three piers per side, as in model 6, but with rectangular solid piers, as in model 7.
        m_NPiersLeft = 3
        m_NPiersRight = 3


        '************************************************************************
        'create components:
        '************************************************************************

        'main deck object
        m_Deck = New cBridgeDeck

        'cable sets
        m_CableSetPier1 = New cStayCablePatternSet

        ' Components are replaced with new objects in the same way as in the other init methods,
        ' so the deck, cables, pylons and piers of an earlier model are no longer held by these
        ' fields.
        m_Pylon1 = New cPylon
        m_PylonFtngs1 = New cBridgeComponents
        m_PiersStart = New cBridgeComponents
        m_PierFtngsStart = New cBridgeComponents

        m_CableSetPier2 = New cStayCablePatternSet
        m_Pylon2 = New cPylon
        m_PylonFtngs2 = New cBridgeComponents
        m_PiersEnd = New cBridgeComponents
        m_PierFtngsEnd = New cBridgeComponents

        'miscellaneous objects
        m_Objects = New cBridgeComponents

        'materials used to create the model
        m_Materials = 0.0

    End Sub

#End Region   'instance methods

End Class
