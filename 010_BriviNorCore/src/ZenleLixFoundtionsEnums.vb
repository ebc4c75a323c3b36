' Declares the enumerations for bridge decks, pylons, piers, object tags, templates and arrow
' heads, and the Description attributes give readable captions to members whose names are compact
' identifiers.
Imports System.ComponentModel

#Region "Bridge Deck:"
Public Enum BridgeDeckXSTypes
  <Description("Beam Slab")> BeamSlab = 0
  <Description("Box Girder RC")> BoxGirderRC = 1
End Enum

#End Region

#Region "Bridge Pylon"
Public Enum BridgePylonTypes
  <Description("Single Leg")> SingleLeg = 0
  <Description("H Frame")> HFrame = 1
  <Description("A Frame")> AFrame = 2
  <Description("Diamond Frame")> DiamondFrame = 3
End Enum
#End Region

#Region "Bridge"
''' <summary>
''' None is fixed at 0 and the tags after it count up implicitly, so Pier is 1 and Piles is 7.
''' </summary>
Public Enum BridgeObjectDisplayTags
  None = 0
  Pier
  Pylon
  Beam
  Cable
  Deck
  Footing
  Piles
End Enum

Public Enum BridgeObjectTypes
  None = 0
  Pylon = 1
End Enum
#End Region

#Region "Substructure"
Public Enum BridgePierType
  <Description("Solid Rectangular Pier")> eRectSolid = 0
  <Description("Hollow Rectangular Pier")> eRectHollow = 1
  <Description("Solid Circular Pier")> eCircularSolid = 2
  <Description("Hollow Circular Pier")> eCircularHollow = 3
End Enum
#End Region

Public Enum BridgeTemplateTypes
  CableStayedTwoTowers
End Enum

Public Enum ArrowHeadTypes
  None = 0
  Simple
  SimpleShort
  Triangle
  TriangleShort
  Parallel
  Slash
  BackSlash
  HalfUp
  HalfDn
  Circle
  Square
  Tick
End Enum
