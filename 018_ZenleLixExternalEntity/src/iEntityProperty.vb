''' <summary>
''' A property entity: the definition that object entities (iEntityObject.MyProperty) refer to.
''' </summary>
Public Interface iEntityProperty
    Inherits iEntityBase

End Interface
