''' <summary>
''' Meshing of the deck girders
''' </summary>
Public Enum eMeshForDeckGirders
    ''' <summary>
    ''' Frames is zero, the default when no girder mesh is set.
    ''' </summary>
    Frames
    Shell
End Enum
