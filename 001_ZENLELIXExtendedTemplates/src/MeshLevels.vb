Option Strict On
Option Explicit On

''' <summary>
''' A Modeling Mesh Tyepe level for Bridge Template meshing
''' </summary>
''' <remarks></remarks>
Public Enum MeshLevels
    ''' <summary>
    ''' Normal is declared first, so it is zero and the default level.
    ''' </summary>
    Normal
    Fine
    VeryFine
    Coarse
    VeryCoarse
End Enum
