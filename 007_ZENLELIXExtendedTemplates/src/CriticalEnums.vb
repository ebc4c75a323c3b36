' Enumerations for bridge modelling: template kind, group and object categories, side, deck, pier,
' pylon, cable and foundation variants, and display tags. No member sets an explicit value, so
' each value is its zero-based position and a default-initialized variable holds the first member.
' The System.ComponentModel import lets Description attributes attach readable labels that
' reflection can read.
Imports System.ComponentModel
#Region "Bridge Template Types Enum"
Public Enum BridgeTemplateTypes
    CableStayedTwoTowers
End Enum
#End Region

#Region "Add Obj to Global Groups Enums"
''' <summary>
''' None is 0, so an unassigned field of this type means no group. Names shared with
''' BridgeObjectTypes and BridgeObjectDisplayTags carry different values (Pylon is 4 here, 1 and 2
''' there), so map between these enums by name, not by integer cast.
''' </summary>
Public Enum GroupRepresentations
    None
    ConstructionSequance
    Deck
    Pile
    Pylon
    Footing
    Cable
    Pier
End Enum
#End Region

#Region "SUB Enums"
Public Enum BridgeObjectTypes
    None
    Pylon
End Enum
#End Region

#Region "Code Options Types"
'Code Options
Public Enum LeftRight
    Left
    Right
End Enum
#End Region

#Region "BridgeENUMs"
Public Enum BridgeDeckXSTypes
    <Description("Beam Slab")>
    BeamSlab
    <Description("Box Girder RC")>
    BoxGirderRC
    <Description("Box Girder Steel")>
    BoxGirderSteel
End Enum
Public Enum BridgePierType
    <Description("Solid Rectangular Pier")>
    eRectSolid
    <Description("Hollow Rectangular Pier")>
    eRectHollow
    <Description("Solid Circular Pier")>
    eCircularSolid
    <Description("Hollow Circular Pier")>
    eCircularHollow
End Enum
Public Enum BridgePylonTypes
    <Description("Single Leg")>
    SingleLeg
    <Description("H Frame")>
    HFrame
    <Description("A Frame")>
    AFrame
    <Description("Diamond Frame")>
    DiamondFrame
End Enum
Public Enum StayCablePlanes
    <Description("Single Plane")>
    SinglePlane
    <Description("Double Plane")>
    DoublePlane
End Enum
Public Enum StayCablePatternTypes
    <Description("Fan")>
    Fan
    <Description("Harp")>
    Harp
    <Description("Parallel")>
    Parallel
End Enum
#End Region

#Region "Foundation Enums"
Public Enum FoundationTypes
    <Description("Fixed")>
    Fixed
    <Description("Footing")>
    Footing
    <Description("Pile Group")>
    PileGroup
    <Description("Pile Group Inclined")>
    PileGroupInclined
End Enum
Public Enum FootingTypes
    <Description("Individual")>
    Individual
    <Description("Combined")>
    Combined
End Enum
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
#End Region
