''' <summary>
''' Marks a foundation property as a bridge one, adding no members to iFoundationProperty.
''' </summary>
Public Interface iBridgeFoundationProperty
    Inherits iFoundationProperty

End Interface
