Option Strict On
Option Explicit On


''' <summary>
''' Meshing Options for Cable Stayed Bridge Template
''' </summary>
''' <remarks></remarks>
Public Structure sSAPMeshOptions
    ''' <summary>
    ''' A new instance takes each enum's first member: Frame, FrameOnly, Shell, Frame,
    ''' PointSpring.
    ''' </summary>
    Public Pylons As MeshForPylons
    Public Deck As MeshForDeck
    Public Footings As MeshForFooting
    Public Piles As MeshForPiles
    Public Soil As MeshForSoil
End Structure
