''' <summary>
''' Classifies the model items an entity can reference, from materials and section properties to
''' loads, requests and groups. MaterialItem shares value 1 with MaterialProperty, so both names
''' match the same stored value.
''' </summary>
Public Enum eReferencedItemType
    Other = 0
    MaterialProperty = 1
    FrameProperty = 2
    CableProperty = 3
    TendonProperty = 4
    AreaProperty = 5
    SolidProperty = 6
    LinkProperty = 7
    FreqDepLinkProperty = 8
    HingeProperty = 9
    CoordinateSystem = 10
    JointConstraint = 11
    JointPattern = 12
    LoadPattern = 13
    LoadCase = 14
    LoadCombination = 15
    DesignRequest = 16
    RatingRequest = 17
    SeismicRequest = 18
    Group = 19
    SectionCut = 20
    GeneralizedDisplacement = 21
    SuperObjectProperty = 22
    MaterialItem = MaterialProperty
End Enum
