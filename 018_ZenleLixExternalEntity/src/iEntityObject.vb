''' <summary>
''' An entity that also carries an iEntityProperty through MyProperty.
''' </summary>
Public Interface iEntityObject
    Inherits iEntityBase
    Property MyProperty() As iEntityProperty

End Interface
