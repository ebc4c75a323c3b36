Public Interface iSuperObject
    Inherits iEntityObject

End Interface
