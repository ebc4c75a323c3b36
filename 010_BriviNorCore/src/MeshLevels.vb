''' <summary>
''' Mesh refinement choices; Normal comes first, so it takes the value 0 and is the default.
''' </summary>
Public Enum MeshLevels
    Normal
    Fine
    VeryFine
    Coarse
    VeryCoarse
End Enum
