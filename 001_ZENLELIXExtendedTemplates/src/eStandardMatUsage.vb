Option Strict On
Option Explicit On
''' <summary>
''' Standard Material Uasge Type for bridge template
''' </summary>
Public Enum eStandardMatUsage
    ''' <summary>
    ''' AddStandardMaterials adds one material per member; lookups match on these values.
    ''' </summary>
    DeckSlab
    DeckGirder
    DeckBeams
    Cables
    Pylon
    PileCap
    Piles
    Pier
    PierFooting
End Enum
