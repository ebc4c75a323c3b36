' Builds the geometry of a bridge with two towers and turns it into a cSapModel for export. The
' Update routines place the two pylons along the spans and lay out the deck stations. They also
' fill each tower's back-span and main-span cable sets with pylon centre lines and deck cable
' paths, and move the footings under pylon legs and piers. GetModelForSAP names the stage groups,
' rebuilds m_Objects in a fixed order, then asks each component for frames, shells, restraints and
' cables. While the frames, shells and cables are gathered, their group names are collected into
' m_Groups, which the group export reads last. The display and bounds helpers walk the same
' m_Objects list.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ZENLELIX.MathUtil
Imports ZENLELIX.NAUtil.Gr3D

Partial Public Class cCableStayedBridgeTwoTowrs
  Inherits cObjectsModel

  '       z0   +----+------------------------------------+-----+
  '            |   /|            A             .        .  |\    |
  '   m_PylonHeight+ / +--------------------------------+ +  \ H1  |
  'StartH1->    |/  |    LB1     .          LB2       |  \  |
  '            |   +-------+---------------+---------+   \ |
  '     ---+----+--/|       |       .       |         |\  \|
  '        |    |   |       |      / \      |         | \  |
  '    H  Depth   |       |   H1/   \H2 |         |  \ |
  '        |    |   |       | /       \   |         |   \|
  '     ---+----+---+-------+/--------- \-+---------+----+
  '        ^||^        L1      ^   L2   ^         L3      ^|^
  '        |||        (Back Span L1)^  (Main Span L2)   |||HeightAbove tower
  '              CablePierMainDist    CablePierMainDist
  '
#Region " Declaration "
#End Region

  ''' <summary>
  ''' Distinct stage-group names met while frames, shells and cables are exported. GetModelForSAP
  ''' replaces it with a new list on each run and GetGroupsForSAP turns it into export groups, so it
  ''' is Nothing until the first export.
  ''' </summary>
  Private m_Groups As List(Of cStageGroup)    'Groups

#Region " Update "
  ''' <summary>
  ''' Move is used as a relative shift, so subtracting the current X0 places each pylon at an
  ''' absolute station: pylon 1 at the end of the back span, pylon 2 after the centre span. Example:
  ''' X0 = 30 and m_SpanL1 = 100 gives Move(70, 0, 0), and the pylon ends at x = 100. Y and Z are
  ''' left unchanged.
  ''' </summary>
  Private Sub UpdatePylons()
    m_Pylon1.Move(-m_Pylon1.X0 + m_SpanL1, 0, 0)
    m_Pylon2.Move(-m_Pylon2.X0 + m_SpanL1 + m_SpanLC, 0, 0)
  End Sub

  Private Sub UpdateDeck()
    Dim lH1(0) As Double
    ' Five deck stations stored from index 1: start, pylon 1, middle of the centre span, pylon 2
    ' and end, all at m_DeckZ. With spans 100, 250 and 100 they fall at x = 0, 100, 225, 350 and
    ' 450. Point 4 equals m_SpanL1 + m_SpanLC, written through TotalLength.
    Dim lPts As New sPoints3D(5)
    lPts(1) = New sPoint3D(0, 0, m_DeckZ)
    lPts(2) = New sPoint3D(m_SpanL1, 0, m_DeckZ)
    lPts(3) = New sPoint3D(m_SpanL1 + m_SpanLC / 2, 0, m_DeckZ)
    lPts(4) = New sPoint3D(TotalLength - m_SpanL2, 0, m_DeckZ)
    lPts(5) = New sPoint3D(TotalLength, 0, m_DeckZ)
    ' The deck centreline is replaced as a whole by the new five-point path.
    m_Deck.CLPath = lPts
  End Sub

  ''' <summary>
  ''' Rebuilds the four cable sets: m_EndNPlanes fills only the back-span sets and m_MainNPlanes
  ''' fills only the main-span sets. Each set gets vertical lines from its pylon and horizontal
  ''' paths from the deck. Because both are read from current pylon and deck geometry, UpdatePylons
  ''' and UpdateDeck need to have run first for the positions to agree.
  ''' </summary>
  Private Sub UpdateStays()
    'Calculate cable set pier-1
    Dim lLeftCableLines As sLines3D
    Dim lRightCableLines As sLines3D

    lLeftCableLines = New sLines3D(0)
    lRightCableLines = New sLines3D(0)

    ' Every branch below only appends, so clearing here keeps repeated updates from piling up
    ' lines and paths.
    Me.m_CableSetPier1.BackSpanSet.ClearCLines()
    Me.m_CableSetPier1.MainSpanSet.ClearCLines()
    Me.m_CableSetPier2.BackSpanSet.ClearCLines()
    Me.m_CableSetPier2.MainSpanSet.ClearCLines()

    Select Case m_EndNPlanes
      Case StayCablePlanes.SinglePlane
        Select Case m_PylonType
          Case BridgePylonTypes.SingleLeg
            ' The CType casts rely on m_PylonType matching the actual class of m_Pylon1 and
            ' m_Pylon2; a mismatch raises InvalidCastException.
            Dim lPy As cPylonSingle = CType(m_Pylon1, cPylonSingle) 'This should be cPylonSingle
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonSingle = CType(m_Pylon2, cPylonSingle) 'This should be cPylonSingle
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
          Case BridgePylonTypes.AFrame
            Dim lPy As cPylonAFrame = CType(m_Pylon1, cPylonAFrame)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonAFrame = CType(m_Pylon2, cPylonAFrame)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
          Case BridgePylonTypes.DiamondFrame
            Dim lPy As cPylonDiamondFrame = CType(m_Pylon1, cPylonDiamondFrame)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonDiamondFrame = CType(m_Pylon2, cPylonDiamondFrame)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
        End Select
        ' With one plane, both towers anchor on the deck centre path.
        m_CableSetPier1.BackSpanSet.AddToHPaths(m_Deck.GetCenterCablePath)
        m_CableSetPier2.BackSpanSet.AddToHPaths(m_Deck.GetCenterCablePath)
        m_CableSetPier1.BackSpanSet.PatternType = m_CablePattern
        ' The pattern is set on the back-span set and on the whole pier set; the main-span block
        ' below sets the pier-level value again with the same m_CablePattern.
        m_CableSetPier1.PatternType = m_CablePattern
        m_CableSetPier2.BackSpanSet.PatternType = m_CablePattern
        m_CableSetPier2.PatternType = m_CablePattern
      Case StayCablePlanes.DoublePlane
        Select Case m_PylonType
          Case BridgePylonTypes.SingleLeg
            Dim lPy As cPylonSingle = CType(m_Pylon1, cPylonSingle)
            ' With two planes, a single-leg pylon supplies its one centre line twice, giving two
            ' vertical entries alongside the two deck paths added after the Select.
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonSingle = CType(m_Pylon2, cPylonSingle)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
          Case BridgePylonTypes.HFrame
            Dim lPy As cPylonHFrame = CType(m_Pylon1, cPylonHFrame)
            ' An H-frame has two legs; the right leg is added before the left, the same
            ' right-then-left order used for the deck paths below.
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetRightLegCline)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetLeftLegCline)
            Dim sPy As cPylonHFrame = CType(m_Pylon2, cPylonHFrame)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetRightLegCline)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetLeftLegCline)
          Case BridgePylonTypes.DiamondFrame
            Dim lPy As cPylonDiamondFrame = CType(m_Pylon1, cPylonDiamondFrame)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonDiamondFrame = CType(m_Pylon2, cPylonDiamondFrame)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
          Case BridgePylonTypes.AFrame
            Dim lPy As cPylonAFrame = CType(m_Pylon1, cPylonAFrame)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Me.m_CableSetPier1.BackSpanSet.AddToVLines(lPy.GetMidCline)
            Dim sPy As cPylonAFrame = CType(m_Pylon2, cPylonAFrame)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
            Me.m_CableSetPier2.BackSpanSet.AddToVLines(sPy.GetMidCline)
        End Select
        ' Right path first, then left, in the same order as the legs added above.
        m_CableSetPier1.BackSpanSet.AddToHPaths(m_Deck.GetRightCablePath)
        m_CableSetPier1.BackSpanSet.AddToHPaths(m_Deck.GetLeftCablePath)
        m_CableSetPier1.BackSpanSet.PatternType = m_CablePattern
        m_CableSetPier1.PatternType = m_CablePattern
        m_CableSetPier2.BackSpanSet.AddToHPaths(m_Deck.GetRightCablePath)
        m_CableSetPier2.BackSpanSet.AddToHPaths(m_Deck.GetLeftCablePath)
        m_CableSetPier2.BackSpanSet.PatternType = m_CablePattern
        m_CableSetPier2.PatternType = m_CablePattern
    End Select

    ' Same scheme for the main-span sets, driven by m_MainNPlanes, so the back and main spans can
    ' use different plane counts.
    Select Case m_MainNPlanes
      Case StayCablePlanes.SinglePlane
        Select Case m_PylonType
          Case BridgePylonTypes.SingleLeg
            Dim mPy As cPylonSingle = CType(m_Pylon1, cPylonSingle)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)

            Dim mfPy As cPylonSingle = CType(m_Pylon2, cPylonSingle)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
          Case BridgePylonTypes.AFrame
            Dim mPy As cPylonAFrame = CType(m_Pylon1, cPylonAFrame)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Dim mfPy As cPylonAFrame = CType(m_Pylon2, cPylonAFrame)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
          Case BridgePylonTypes.DiamondFrame
            Dim mPy As cPylonDiamondFrame = CType(m_Pylon1, cPylonDiamondFrame)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Dim mfPy As cPylonDiamondFrame = CType(m_Pylon2, cPylonDiamondFrame)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
        End Select
        m_CableSetPier1.MainSpanSet.AddToHPaths(m_Deck.GetCenterCablePath)
        m_CableSetPier2.MainSpanSet.AddToHPaths(m_Deck.GetCenterCablePath)
        m_CableSetPier1.MainSpanSet.PatternType = m_CablePattern
        m_CableSetPier1.PatternType = m_CablePattern
        m_CableSetPier2.MainSpanSet.PatternType = m_CablePattern
        m_CableSetPier2.PatternType = m_CablePattern
      Case StayCablePlanes.DoublePlane
        Select Case m_PylonType
          Case BridgePylonTypes.SingleLeg
            Dim mPy As cPylonSingle = CType(m_Pylon1, cPylonSingle)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Dim mfPy As cPylonSingle = CType(m_Pylon2, cPylonSingle)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
          Case BridgePylonTypes.HFrame
            Dim mPy As cPylonHFrame = CType(m_Pylon1, cPylonHFrame)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetRightLegCline)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetLeftLegCline)
            Dim mfPy As cPylonHFrame = CType(m_Pylon2, cPylonHFrame)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetRightLegCline)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetLeftLegCline)
          Case BridgePylonTypes.DiamondFrame
            Dim mPy As cPylonDiamondFrame = CType(m_Pylon1, cPylonDiamondFrame)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Dim mfPy As cPylonDiamondFrame = CType(m_Pylon2, cPylonDiamondFrame)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
          Case BridgePylonTypes.AFrame
            Dim mPy As cPylonAFrame = CType(m_Pylon1, cPylonAFrame)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Me.m_CableSetPier1.MainSpanSet.AddToVLines(mPy.GetMidCline)
            Dim mfPy As cPylonAFrame = CType(m_Pylon2, cPylonAFrame)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
            Me.m_CableSetPier2.MainSpanSet.AddToVLines(mfPy.GetMidCline)
        End Select
        m_CableSetPier1.MainSpanSet.AddToHPaths(m_Deck.GetRightCablePath)
        m_CableSetPier1.MainSpanSet.AddToHPaths(m_Deck.GetLeftCablePath)
        m_CableSetPier1.MainSpanSet.PatternType = m_CablePattern
        m_CableSetPier1.PatternType = m_CablePattern
        m_CableSetPier2.MainSpanSet.AddToHPaths(m_Deck.GetRightCablePath)
        m_CableSetPier2.MainSpanSet.AddToHPaths(m_Deck.GetLeftCablePath)
        m_CableSetPier2.MainSpanSet.PatternType = m_CablePattern
        m_CableSetPier2.PatternType = m_CablePattern
    End Select

    ' Update Additional Data
    Me.m_CableSetPier1.BackSpanSet.SpanLength = m_SpanL1
    ' Span lengths: pier 1's back set covers L1 (set just above), both main sets share the centre
    ' span LC, and pier 2's back set covers L2. Each set takes its height above deck from its own
    ' pylon.
    Me.m_CableSetPier1.MainSpanSet.SpanLength = m_SpanLC
    Me.m_CableSetPier2.MainSpanSet.SpanLength = m_SpanLC
    Me.m_CableSetPier2.BackSpanSet.SpanLength = m_SpanL2
    Me.m_CableSetPier1.BackSpanSet.HeightAboveDeck = Me.Pylon1.HeightAboveDeck
    Me.m_CableSetPier1.MainSpanSet.HeightAboveDeck = Me.Pylon1.HeightAboveDeck
    Me.m_CableSetPier2.BackSpanSet.HeightAboveDeck = Me.Pylon2.HeightAboveDeck
    Me.m_CableSetPier2.MainSpanSet.HeightAboveDeck = Me.Pylon2.HeightAboveDeck
  End Sub

  ''' <summary>
  ''' Places footings at Pt1 of each pylon centre line: one footing per pylon for single-leg and
  ''' diamond pylons, two for H-frame and A-frame. Each footing is first shifted back to the origin
  ''' by its own X0, Y0 and Z0, then shifted to the target, because Move adds a displacement.
  ''' m_PylonFtngs1 and m_PylonFtngs2 must hold at least that many entries.
  ''' </summary>
  Private Sub UpdatePylonFoundations()
    ' Lines are collected pylon 1 first, then pylon 2, and read back from index 1.
    Dim lCLine As New sLines3D
    Select Case m_PylonType
      Case BridgePylonTypes.SingleLeg
        Dim lPy1 As cPylonSingle = CType(m_Pylon1, cPylonSingle)
        lCLine.Add(lPy1.GetMidCline)
        Dim lPy2 As cPylonSingle = CType(m_Pylon2, cPylonSingle)
        lCLine.Add(lPy2.GetMidCline)

        Me.m_PylonFtngs1(0).Move(-m_PylonFtngs1(0).X0, -m_PylonFtngs1(0).Y0, -m_PylonFtngs1(0).Z0)
        Me.m_PylonFtngs1(0).Move(lCLine(1).Pt1.X, lCLine(1).Pt1.Y, lCLine(1).Pt1.Z)
        Me.m_PylonFtngs2(0).Move(-m_PylonFtngs2(0).X0, -m_PylonFtngs2(0).Y0, -m_PylonFtngs2(0).Z0)
        Me.m_PylonFtngs2(0).Move(lCLine(2).Pt1.X, lCLine(2).Pt1.Y, lCLine(2).Pt1.Z)
      Case BridgePylonTypes.HFrame
        Dim lPy As cPylonHFrame = CType(m_Pylon1, cPylonHFrame)
        lCLine.Add(lPy.GetRightLegCline)
        lCLine.Add(lPy.GetLeftLegCline)
        Dim sPy As cPylonHFrame = CType(m_Pylon2, cPylonHFrame)
        lCLine.Add(sPy.GetRightLegCline)
        lCLine.Add(sPy.GetLeftLegCline)
        ' Entries 1 and 2 are pylon 1's right and left legs and go to footings 0 and 1. Entries 3
        ' and 4 belong to pylon 2 and map to its footings 0 and 1 by subtracting 3.
        For lPlyIdx As Integer = 1 To 2
          m_PylonFtngs1(lPlyIdx - 1).Move(-m_PylonFtngs1(lPlyIdx - 1).X0, -m_PylonFtngs1(lPlyIdx - 1).Y0, -m_PylonFtngs1(lPlyIdx - 1).Z0)
          m_PylonFtngs1(lPlyIdx - 1).Move(lCLine(lPlyIdx).Pt1.X, lCLine(lPlyIdx).Pt1.Y, lCLine(lPlyIdx).Pt1.Z)
        Next
        For lPlyIdx As Integer = 3 To 4
          m_PylonFtngs2(lPlyIdx - 3).Move(-m_PylonFtngs2(lPlyIdx - 3).X0, -m_PylonFtngs2(lPlyIdx - 3).Y0, -m_PylonFtngs2(lPlyIdx - 3).Z0)
          m_PylonFtngs2(lPlyIdx - 3).Move(lCLine(lPlyIdx).Pt1.X, lCLine(lPlyIdx).Pt1.Y, lCLine(lPlyIdx).Pt1.Z)
        Next
      Case BridgePylonTypes.AFrame
        Dim lPy As cPylonAFrame = CType(m_Pylon1, cPylonAFrame)
        lCLine.Add(lPy.GetRightLegCline)
        lCLine.Add(lPy.GetLeftLegCline)
        Dim sPy As cPylonAFrame = CType(m_Pylon2, cPylonAFrame)
        lCLine.Add(sPy.GetRightLegCline)
        lCLine.Add(sPy.GetLeftLegCline)
        For lPlyIdx As Integer = 1 To 2
          m_PylonFtngs1(lPlyIdx - 1).Move(-m_PylonFtngs1(lPlyIdx - 1).X0, -m_PylonFtngs1(lPlyIdx - 1).Y0, -m_PylonFtngs1(lPlyIdx - 1).Z0)
          m_PylonFtngs1(lPlyIdx - 1).Move(lCLine(lPlyIdx).Pt1.X, lCLine(lPlyIdx).Pt1.Y, lCLine(lPlyIdx).Pt1.Z)
        Next
        For lPlyIdx As Integer = 3 To 4
          m_PylonFtngs2(lPlyIdx - 3).Move(-m_PylonFtngs2(lPlyIdx - 3).X0, -m_PylonFtngs2(lPlyIdx - 3).Y0, -m_PylonFtngs2(lPlyIdx - 3).Z0)
          m_PylonFtngs2(lPlyIdx - 3).Move(lCLine(lPlyIdx).Pt1.X, lCLine(lPlyIdx).Pt1.Y, lCLine(lPlyIdx).Pt1.Z)
        Next
      Case BridgePylonTypes.DiamondFrame
        Dim lPy As cPylonDiamondFrame = CType(m_Pylon1, cPylonDiamondFrame)
        lCLine.Add(lPy.GetMidCline)
        Dim sPy As cPylonDiamondFrame = CType(m_Pylon2, cPylonDiamondFrame)
        lCLine.Add(sPy.GetMidCline)
        Me.m_PylonFtngs1(0).Move(-m_PylonFtngs1(0).X0, -m_PylonFtngs1(0).Y0, -m_PylonFtngs1(0).Z0)
        Me.m_PylonFtngs1(0).Move(lCLine(1).Pt1.X, lCLine(1).Pt1.Y, lCLine(1).Pt1.Z)
        Me.m_PylonFtngs2(0).Move(-m_PylonFtngs2(0).X0, -m_PylonFtngs2(0).Y0, -m_PylonFtngs2(0).Z0)
        Me.m_PylonFtngs2(0).Move(lCLine(2).Pt1.X, lCLine(2).Pt1.Y, lCLine(2).Pt1.Z)
    End Select
  End Sub

  ''' <summary>
  ''' Each approach pier's footing is moved to Pt1 of that pier's centre line. The footing lists are
  ''' indexed in step with the pier lists, so each must have at least as many footings as there are
  ''' piers.
  ''' </summary>
  Private Sub UpdatePierFoundations()
    For lPyrIdx As Integer = 0 To m_PiersStart.Count - 1
      Dim lPy1 As cBridgePier = m_PiersStart(lPyrIdx)
      Dim lCLine As sLine3D = lPy1.GetCLine
      Me.m_PierFtngsStart(lPyrIdx).Move(-m_PierFtngsStart(lPyrIdx).X0, -m_PierFtngsStart(lPyrIdx).Y0, -m_PierFtngsStart(lPyrIdx).Z0)
      Me.m_PierFtngsStart(lPyrIdx).Move(lCLine.Pt1.X, lCLine.Pt1.Y, lCLine.Pt1.Z)
    Next lPyrIdx
    For lPyrIdx As Integer = 0 To m_PiersEnd.Count - 1
      Dim lPy1 As cBridgePier = m_PiersEnd(lPyrIdx)
      Dim lCLine As sLine3D = lPy1.GetCLine
      Me.m_PierFtngsEnd(lPyrIdx).Move(-m_PierFtngsEnd(lPyrIdx).X0, -m_PierFtngsEnd(lPyrIdx).Y0, -m_PierFtngsEnd(lPyrIdx).Z0)
      Me.m_PierFtngsEnd(lPyrIdx).Move(lCLine.Pt1.X, lCLine.Pt1.Y, lCLine.Pt1.Z)
    Next lPyrIdx
  End Sub
#End Region

#Region " Members "
  ''' <summary>
  ''' Sum of the three spans; for example, 100 + 250 + 100 = 450, the x of the deck end.
  ''' </summary>
  Public Function TotalLength() As Double
    TotalLength = m_SpanL1 + m_SpanLC + m_SpanL2
  End Function

  ''' <summary>
  ''' Collects display triangles from every component in m_Objects, after resetting
  ''' xApp.MeshTriangleCount to zero so the count restarts for this build. A component that returns
  ''' Nothing is skipped, and so is any Nothing entry.
  ''' </summary>
  Public Function GetTriangles(ByVal inDispSetting As cDisplaySettings) As cGMEntities
    Dim lMEshPattern As String = Me.Name
    xApp.MeshTriangleCount = 0
    Dim lEnts As New cGMEntities()
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lTri As cGMEntities = lObj.GetTriangles("Model", inDispSetting)
      If (lTri Is Nothing) = False Then
        For lTriIdx As Integer = 0 To lTri.Count()
          If (lTri(lTriIdx) Is Nothing) = False Then
            lEnts.Add(lTri(lTriIdx))
          End If
        Next lTriIdx
      End If
    Next lObjIdx
    GetTriangles = lEnts
  End Function

  ''' <summary>
  ''' Same walk as GetTriangles, but it gathers line entities; it also resets the same triangle
  ''' counter.
  ''' </summary>
  Public Function GetLines(ByVal inDispSetting As cDisplaySettings) As cGMEntities
    Dim lMEshPattern As String = Me.Name
    xApp.MeshTriangleCount = 0
    Dim lEnts As New cGMEntities()
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lTri As cGMEntities = lObj.GetLines("Model", inDispSetting)
      If (lTri Is Nothing) = False Then
        For lTriIdx As Integer = 0 To lTri.Count()
          If (lTri(lTriIdx) Is Nothing) = False Then
            lEnts.Add(lTri(lTriIdx))
          End If
        Next lTriIdx
      End If
    Next lObjIdx
    GetLines = lEnts
  End Function

  'Compute bounds for the container
  Public Overrides Function ComputeBounds() As sBounds3D
    ' Starts from a new sBounds3D and hands the running result to each component's UpdateBounds.
    ' With no objects, the default value is returned.
    ComputeBounds = New sBounds3D
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      lObj.UpdateBounds(ComputeBounds)
    Next lObjIdx
  End Function
#End Region

#Region " Model for SAP "
  ' Used for Export
  Public Function GetModelForSAP() As cSapModel
    ' Builds the export model in a fixed order: mesh options, stage-group names, rebuilt
    ' m_Objects, a fresh m_Groups, property tables, then frames, areas, restraints, cables, grids
    ' and groups. Groups come last because frames, areas and cables fill m_Groups as they are
    ' gathered. AreaProps is created before areas because area collection looks up shell
    ' properties in the model.
    GetModelForSAP = New cSapModel
    Dim lSAPLoadOptions As New sSAPMeshOptions()
    ' These choices go to every component's export call: pylons and piles as frames, deck as
    ' frames plus shells, footings as shells, soil as line springs.
    lSAPLoadOptions.Pylons = MeshForPylons.Frame
    lSAPLoadOptions.Deck = MeshForDeck.FrameAndShell
    lSAPLoadOptions.Footings = MeshForFooting.Shell
    lSAPLoadOptions.Piles = MeshForPiles.Frame
    lSAPLoadOptions.Soil = MeshForSoil.LineSpring
    'Rename objects according to construction sequence
    '-Pylon Foundations
    For ltFtngIdx As Integer = 0 To m_PylonFtngs1.Count - 1
      m_PylonFtngs1(ltFtngIdx).StageGroup.Name = "Pylon-1 Foundation"
    Next ltFtngIdx
    For rtFtngIdx As Integer = 0 To m_PylonFtngs2.Count - 1
      m_PylonFtngs2(rtFtngIdx).StageGroup.Name = "Pylon-2 Foundation"
    Next rtFtngIdx

    '-pier Foundations
    Dim lTotalCnt As Integer
    ' Approach-pier numbering runs on from the start list into the end list. With two start and
    ' two end footings the names end in P1, P2, P3 and P4.
    lTotalCnt = 0
    For sPierFtngIdx As Integer = 0 To m_PierFtngsStart.Count - 1
      lTotalCnt = lTotalCnt + 1
      m_PierFtngsStart(sPierFtngIdx).StageGroup.Name = "Approch Pier Foundation - P" & lTotalCnt
    Next sPierFtngIdx
    For ePierFtngIdx As Integer = 0 To m_PierFtngsEnd.Count - 1
      lTotalCnt = lTotalCnt + 1
      m_PierFtngsEnd(ePierFtngIdx).StageGroup.Name = "Approch Pier Foundation - P" & lTotalCnt
    Next ePierFtngIdx

    m_Pylon1.StageGroup.Name = "Pylon-1"
    m_Pylon2.StageGroup.Name = "Pylon-2"
    m_CableSetPier1.BackSpanSet.StageGroup.Name = "Cable Set P-1 Back"
    m_CableSetPier1.MainSpanSet.StageGroup.Name = "Cable Set P-1 Main"
    m_CableSetPier2.BackSpanSet.StageGroup.Name = "Cable Set P-2 Back"
    m_CableSetPier2.MainSpanSet.StageGroup.Name = "Cable Set P-2 Main"
    m_Deck.StageGroup.Name = "Deck"

    'This must be in order
    m_Objects.Clear()
    ' The order of m_Objects sets the order in which elements reach the export lists and in which
    ' new names enter m_Groups. Display and bounds walk this same list, so the rebuild affects
    ' them as well.
    m_Objects.Add(m_Pylon1)
    m_Objects.Add(m_Pylon2)
    For lPy1Idx As Integer = 0 To m_PylonFtngs1.Count - 1
      m_Objects.Add(m_PylonFtngs1(lPy1Idx))
    Next lPy1Idx
    For lPy2Idx As Integer = 0 To m_PylonFtngs2.Count - 1
      m_Objects.Add(m_PylonFtngs2(lPy2Idx))
    Next lPy2Idx

    For sPyrIdx As Integer = 0 To m_PiersStart.Count - 1
      m_Objects.Add(m_PiersStart(sPyrIdx))
    Next sPyrIdx
    For sPyrIdx As Integer = 0 To m_PiersEnd.Count - 1
      m_Objects.Add(m_PiersEnd(sPyrIdx))
    Next sPyrIdx

    For lPFtngIdx As Integer = 0 To m_PierFtngsStart.Count - 1
      m_Objects.Add(m_PierFtngsStart(lPFtngIdx))
    Next lPFtngIdx

    For sPFtngIdx As Integer = 0 To m_PierFtngsEnd.Count - 1
      m_Objects.Add(m_PierFtngsEnd(sPFtngIdx))
    Next sPFtngIdx

    m_Objects.Add(m_Ground)
    m_Objects.Add(m_Deck)
    m_Objects.Add(m_CableSetPier1)
    m_Objects.Add(m_CableSetPier2)
    ' A new list for each export, so names from an earlier export do not carry over.
    m_Groups = New List(Of cStageGroup)
    GetModelForSAP.AddStandardMaterials()
    GetModelForSAP.FrameProps = New cSAPFrameProps
    GetModelForSAP.CableProps = New cSAPCableProps
    GetModelForSAP.AreaProps = New cSAPAreaProps

    GetModelForSAP.Frames = GetFrameObjectsForSAP(lSAPLoadOptions, GetModelForSAP)
    GetModelForSAP.Areas = GetShellObjectsForSAP(lSAPLoadOptions, GetModelForSAP)
    GetModelForSAP.Restraints = GetRestraintsForSAP(lSAPLoadOptions, GetModelForSAP)
    GetModelForSAP.Cables = GetCableObjectsForSAP(lSAPLoadOptions, GetModelForSAP)
    GetModelForSAP.Grids = GetGridsForSAP(lSAPLoadOptions, GetModelForSAP)
    GetModelForSAP.Groups = GetGroupsForSAP(lSAPLoadOptions, GetModelForSAP)
  End Function

  ''' <summary>
  ''' Gathers frame elements component by component, in m_Objects order, and registers every group
  ''' name they carry. A component must return an empty list rather than Nothing, since Count is
  ''' read directly.
  ''' </summary>
  Public Overrides Function GetFrameObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPFrames
    GetFrameObjectsForSAP = New cSAPFrames
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lCbl As List(Of cSAPFrame) = lObj.GetFrameObjects(inOpts, inMod)
      If lCbl.Count > 0 Then
        For lFrIdx As Integer = 0 To lCbl.Count - 1
          GetFrameObjectsForSAP.Add(lCbl(lFrIdx))
          UpdateGroupList(lCbl(lFrIdx).Groups)
        Next lFrIdx
      End If
    Next lObjIdx
  End Function

  Public Overrides Function GetShellObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSapAreas
    GetShellObjectsForSAP = New cSapAreas
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lCbl As cSapAreas = lObj.GetShellObjects(inOpts, inMod)
      If lCbl.Count > 0 Then
        For lFrIdx As Integer = 0 To lCbl.Count - 1
          ' Each area's property is resolved from its material usage and thickness through inMod,
          ' which is why AreaProps must exist before this runs.
          lCbl(lFrIdx).AreaProp = inMod.GetShellProperty(lCbl(lFrIdx).MatUsage, lCbl(lFrIdx).Thickness)
          GetShellObjectsForSAP.Add(lCbl(lFrIdx))
          UpdateGroupList(lCbl(lFrIdx).Groups)
        Next lFrIdx
      End If
    Next lObjIdx
  End Function

  ''' <summary>
  ''' Same pattern as for frames, here for cable elements; their group names also go into m_Groups.
  ''' </summary>
  Public Overrides Function GetCableObjectsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPCables
    GetCableObjectsForSAP = New cSAPCables
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lCbl As List(Of cSAPCable) = lObj.GetCableObjects(inOpts, inMod)
      If lCbl.Count > 0 Then
        For lFrIdx As Integer = 0 To lCbl.Count - 1
          GetCableObjectsForSAP.Add(lCbl(lFrIdx))
          UpdateGroupList(lCbl(lFrIdx).Groups)
        Next lFrIdx
      End If
    Next lObjIdx
  End Function

  ''' <summary>
  ''' Restraints carry no group names, so unlike the other collectors this one leaves m_Groups
  ''' untouched.
  ''' </summary>
  Public Overrides Function GetRestraintsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPRestraints
    GetRestraintsForSAP = New cSAPRestraints
    For lObjIdx As Integer = 0 To m_Objects.Count - 1
      Dim lObj As cBridgeComponent = m_Objects(lObjIdx)
      Dim lFtns As List(Of cSAPRestraint) = lObj.GetRestraints(inOpts, inMod)
      If lFtns.Count > 0 Then
        For lFtnIdx As Integer = 0 To lFtns.Count - 1
          GetRestraintsForSAP.Add(lFtns(lFtnIdx))
        Next lFtnIdx
      End If
    Next lObjIdx
  End Function

  Public Overrides Function GetGridsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPGrids
    ' X grids sit at both ends and at both pylon stations; Y grids at the deck centre and both
    ' edges; Z grids at -m_PileDepth, 0, m_StartH1 and m_PylonHeight. With spans 100, 250 and 100
    ' and a deck width of 20, the x grids are 0, 100, 350 and 450 and the y grids are -10, 0 and
    ' 10.
    Dim lGrids2 As New cSAPGrids
    'Grids-X direction
    lGrids2.Add(New cSAPGrid(0, eAxisDirections.X))
    lGrids2.Add(New cSAPGrid(m_SpanL1, eAxisDirections.X))
    lGrids2.Add(New cSAPGrid(m_SpanL1 + m_SpanLC, eAxisDirections.X))
    lGrids2.Add(New cSAPGrid(TotalLength, eAxisDirections.X))
    'Grids-Y direction
    lGrids2.Add(New cSAPGrid(-m_DeckW / 2, eAxisDirections.Y))
    lGrids2.Add(New cSAPGrid(0.0, eAxisDirections.Y))
    lGrids2.Add(New cSAPGrid(m_DeckW / 2, eAxisDirections.Y))
    'Grids-Z direction
    lGrids2.Add(New cSAPGrid(-m_PileDepth, eAxisDirections.Z))
    lGrids2.Add(New cSAPGrid(0.0, eAxisDirections.Z))
    lGrids2.Add(New cSAPGrid(m_StartH1, eAxisDirections.Z))
    lGrids2.Add(New cSAPGrid(m_PylonHeight, eAxisDirections.Z))
    Return lGrids2
  End Function

  ''' <summary>
  ''' One construction-sequence group for each name in m_Groups, in first-seen order. m_Groups must
  ''' already have been filled by the frame, area and cable collection.
  ''' </summary>
  Public Overrides Function GetGroupsForSAP(ByVal inOpts As sSAPMeshOptions, ByVal inMod As cSapModel) As cSAPGroups
    Dim lGrps As New cSAPGroups
    For lFrIdx As Integer = 0 To m_Groups.Count - 1
      Dim lGrp As New cSAPGroup(m_Groups(lFrIdx).Name, GroupRepresentations.ConstructionSequance)
      lGrps.Add(lGrp)
    Next lFrIdx
    Return lGrps
  End Function

  ''' <summary>
  ''' Adds each name not yet in m_Groups, keeping first-seen order with no duplicates; a Nothing
  ''' list is ignored. The check is a linear scan comparing names with the = operator.
  ''' </summary>
  Private Sub UpdateGroupList(ByVal inID As List(Of String))
    If inID Is Nothing = False Then
      For Each lID As String In inID
        Dim lAdd As Boolean = False
        For lGrpIdx As Integer = 0 To m_Groups.Count - 1
          If lID = m_Groups(lGrpIdx).Name Then
            'already in the group
            lAdd = True
            Exit For
          End If
        Next lGrpIdx
        If lAdd = False Then
          Dim lNewGrp As New cStageGroup(lID)
          m_Groups.Add(lNewGrp)
        End If
      Next lID
    End If
  End Sub
#End Region

#Region " Navigation "
  ''' <summary>
  ''' Adds a child node under inNode, keyed by inName and showing inText, attaches inTag to it and
  ''' returns the new node.
  ''' </summary>
  Private Function AddToTreeNode(ByVal inNode As TreeNode, ByVal inName As String,
                                 ByVal inText As String, ByVal inTag As Object) As TreeNode
    AddToTreeNode = inNode.Nodes.Add(inName, inText)
    AddToTreeNode.Tag = inTag
  End Function
#End Region

End Class
