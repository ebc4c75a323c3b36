''' <summary>
''' The property kind for super objects; it adds no members to iEntityProperty.
''' </summary>
Public Interface iSuperObjectProperty
    Inherits iEntityProperty

End Interface
