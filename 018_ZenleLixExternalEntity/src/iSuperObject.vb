Public Interface iSuperObject
    Inherits iEntityObject

    ''' <summary>Places the object in the program's model.</summary>
    Function ApplyToSapModel() As Integer

End Interface
