#Region "File Description: cEntityFactory class"
' File: cEntityFactory.vb
'
' This file contains the class declaration for a simple (high level) interface to the Exchange Entity Factory.
'
' Original Version: 13.0.0 (9175)
'
' Change History:
' ---------------
'   o 9175
'       Note: the latest version is not reached until 9374, so this change history will only cover
'           changes since this top-level version.
'
#End Region ' File Description: classCEntityFactory

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class cEntityFactory : iEntityFactory"

''' <summary>
''' Thin wrapper over the ModEntityFactory module. All state lives there, so every instance of this
''' class shares one Callback and one SapModel.
''' </summary>
Public Class cEntityFactory
    Implements ZenleLixExternalEntity.iEntityFactory

#Region "Public Properties: iEntityFactory"

    ''' <summary>
    ''' Identity, name, description and version come from the hosting application's info, not from
    ''' this instance.
    ''' </summary>
    Public ReadOnly Property MyGUID As String Implements ZenleLixExternalEntity.iEntityFactory.MyGUID
        Get
            Return BriviNor.Core.AppInfo.GUID
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ZenleLixExternalEntity.iEntityFactory.Name
        Get
            Return BriviNor.Core.AppInfo.ProgramTitleAndBuild
        End Get
    End Property

    Public ReadOnly Property Description As String Implements ZenleLixExternalEntity.iEntityFactory.Description
        Get
            Return BriviNor.Core.AppInfo.ProgramDescription
        End Get
    End Property

    Public ReadOnly Property Version As String Implements ZenleLixExternalEntity.iEntityFactory.Version
        Get
            Return BriviNor.Core.AppInfo.ProgramVersion
        End Get
    End Property

    Public Property Callback As ZenleLixExternalEntity.iCallback Implements ZenleLixExternalEntity.iEntityFactory.Callback
        Get
            Return ModEntityFactory.Callback
        End Get
        Set(value As ZenleLixExternalEntity.iCallback)
            ' Writes to shared module state, so setting it through any factory instance changes it
            ' for all of them.
            ModEntityFactory.Callback = value
        End Set
    End Property

    Public Property SapModel As BelvoTec.cSapModel Implements ZenleLixExternalEntity.iEntityFactory.SapModel
        Get
            Return ModEntityFactory.SapModel
        End Get
        Set(value As BelvoTec.cSapModel)
            ' The model set here is the one every ApplyToSapModel and PopulateSAPModel call in
            ' this library reads and writes.
            ModEntityFactory.SapModel = value
        End Set
    End Property

#End Region ' Public Properties: iEntityFactory

#Region "Public Methods: iEntityFactory"

    ''' <summary>
    ''' entity types have been cloned from ModEntityFactory since the values returned by 
    '''   the factory don't need to change even while the Exchange client is running!
    ''' The particular set is defined by the ModEntityFactory.GetEntityTypes() function.
    ''' </summary>
    Public Function GetEntityTypes() As Generic.List(Of ZenleLixExternalEntity.eEntityType) Implements ZenleLixExternalEntity.iEntityFactory.GetEntityTypes
        ' Returns whatever list ModEntityFactory builds; the set of types is decided there.
        Return ModEntityFactory.GetEntityTypes()
    End Function

    ''' <summary>
    ''' GetNew() is a shared function in SharedEntityFactory but simply returns a new iEntityBase type 
    '''   entity with the entityType as its EntityType value.
    ''' </summary>
    Public Function GetNew(entityType As ZenleLixExternalEntity.eEntityType) As ZenleLixExternalEntity.iEntityBase Implements ZenleLixExternalEntity.iEntityFactory.GetNew
        Return SharedEntityFactory.GetNew(entityType)
    End Function

    ''' <summary>
    ''' GetNew() is a shared function in SharedEntityFactory that returns a new iEntityBase 
    '''   with entityType as its EntityType value and uses the input iEntityProperty to 
    '''   initialize that entity from one of our other classes. 
    ''' </summary>
    Public Function GetNew(entityType As ZenleLixExternalEntity.eEntityType, entityProperty As ZenleLixExternalEntity.iEntityProperty) As ZenleLixExternalEntity.iEntityBase Implements ZenleLixExternalEntity.iEntityFactory.GetNew
        ' The new entity is built in SharedEntityFactory and initialised from entityProperty.
        Return SharedEntityFactory.GetNew(entityType, entityProperty)
    End Function

#End Region ' Public Methods: iEntityFactory

End Class

#End Region ' Class cEntityFactory : iEntityFactory
