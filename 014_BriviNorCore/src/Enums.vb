' Declares the enumerations used across the bridge model: display tags and object kinds, arrow
' head styles, and the deck cross-section, pier, pylon and template choices. The import supplies
' the Description attribute, which gives several members a readable label with spaces that differs
' from the member name, such as "Box Girder RC" for BoxGirderRC.
Imports System.ComponentModel

Public Enum BridgeObjectDisplayTags
  None
  Pier
  Pylon
  Beam
  Cable
  Deck
  Footing
  Piles
End Enum

Public Enum BridgeObjectTypes
  None
  Pylon
End Enum
#Region "Arrow Heads"
Public Enum ArrowHeadTypes
  None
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
#End Region
#Region "Bridge Deck"
Public Enum BridgeDeckXSTypes
  <Description("Beam Slab")> BeamSlab
  <Description("Box Girder RC")> BoxGirderRC
End Enum
#End Region
#Region "Bridge Pier"
Public Enum BridgePierType
  ''' <summary>
  ''' These members carry an e prefix in their names, while the Description text holds the label
  ''' without it.
  ''' </summary>
  <Description("Solid Rectangular Pier")> eRectSolid
  <Description("Hollow Rectangular Pier")> eRectHollow
  <Description("Solid Circular Pier")> eCircularSolid
  <Description("Hollow Circular Pier")> eCircularHollow
End Enum
#End Region
#Region "Bridge Pylon"
Public Enum BridgePylonTypes
  <Description("Single Leg")> SingleLeg
  <Description("H Frame")> HFrame
  <Description("A Frame")> AFrame
  <Description("Diamond Frame")> DiamondFrame
End Enum
#End Region
#Region "Bridge Templates"
Public Enum BridgeTemplateTypes
  CableStayedTwoTowers
End Enum
#End Region
