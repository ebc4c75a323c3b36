' Five enumerations give the meshing choices for each bridge part, and sSAPMeshOptions holds one
' value of each.
Option Strict On
Option Explicit On


Public Enum MeshForSoil
    PointSpring
    LineSpring
    AreaSpring
    Solid
End Enum
Public Enum MeshForPiles
    Frame
    Shell
    Solid
End Enum
Public Enum MeshForFooting
    Shell
    Solid
End Enum
Public Enum MeshForPylons
    Frame
End Enum

Public Enum MeshForDeck
    FrameOnly
    FrameAndShell
    ShellOnly
    Solid
End Enum
