''' <summary>
''' Numbers the kinds of external entity, mostly in property and object pairs. FoundationWHole,
''' FoundationRubbish and FoundationBoole reuse values 3, 4 and 5, so they equal those members.
''' </summary>
Public Enum eEntityType
    SuperObjectProperty = 0
    SuperObjectObject = 1
    FoundationProperty = 2
    FoundationObject = 3
    BridgeFoundationProperty = 4
    BridgeFoundationObject = 5
    BridgeBentProperty = 6
    BridgeBentObject = 7
    BridgeAbutmentProperty = 8
    BridgeAbutmentObject = 9
    FoundationWHole = FoundationObject
    FoundationRubbish = BridgeFoundationProperty
    FoundationBoole = BridgeFoundationObject
    BridgeSuperStructure = 10
    Foundation = 11
    Support = 12
    PileCap = 13
End Enum
