''' <summary>
''' A foundation is a super object and adds no members of its own.
''' </summary>
Public Interface iFoundation
    Inherits iSuperObject

End Interface
