' Describes a factory that reports its identity, holds a callback and model, and creates entities
' of the types it lists.
Imports System.Collections.Generic
Imports System.Net.Configuration
Imports BelvoTec

Public Interface iEntityFactory
    ReadOnly Property Name() As String
    ReadOnly Property MyGUID() As String
    ReadOnly Property Version() As String
    ReadOnly Property Description() As String
    Property Callback() As iCallback
    Property SapModel() As cSapModel
    Function GetEntityTypes() As List(Of eEntityType)
    Function GetNew(ByVal entityType As eEntityType) As iEntityBase
    ''' <summary>
    ''' This overload also passes an iEntityProperty for the new entity.
    ''' </summary>
    Function GetNew(ByVal entityType As eEntityType, ByVal entityProperty As iEntityProperty) As iEntityBase
End Interface
