''' <summary>
''' Adds a connection count, connection type array and vertical offset to iSuperObjectProperty.
''' </summary>
Public Interface iFoundationProperty
    Inherits iSuperObjectProperty

    Property NumberConnections() As Integer
    Property ConnectionType() As Integer()
    Property VerticalOffset() As Double

End Interface
