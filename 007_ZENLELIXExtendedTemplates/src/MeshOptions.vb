' Mesh choices for section shape, density level and each structural part.
#Region "Mesh Enums"
Public Enum SectionShapes
    Rectanglular
End Enum
''' <summary>
''' Values follow declaration order, not fineness: Normal is 0 and the default, while VeryCoarse is
''' 4.
''' </summary>
Public Enum MeshLevels
    Normal
    Fine
    VeryFine
    Coarse
    VeryCoarse
End Enum
Public Enum MeshForSoil
    PointSpring
    LineSpring
    AreaSpring
    Solid
End Enum
Public Enum MeshForDeck
    FrameOnly
    FrameAndShell
    ShellOnly
    Solid
End Enum
Public Enum MeshForPiles
    Frame
    Shell
    Solid
End Enum
Public Enum MeshForPylons
    Frame
End Enum
Public Enum MeshForFooting
    Shell
    Solid
End Enum
#End Region
