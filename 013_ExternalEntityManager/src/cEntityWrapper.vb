' Wraps an entity made by the global factory behind the same iEntityBase interface, with a private
' cDummyEntity as the fallback store. Each shared property reads and writes the real entity only
' while isActive is True and myEntity is set; otherwise it uses the fallback store. Of the
' constructors, only the two taking ModifyShow try to create an entity, and they mark the wrapper
' active only when GlobalFactory yields one. WriteSelf stores the properties, then a data block
' taken from the entity's Save or from bytes kept by an earlier read. ReadSelf restores the
' properties into the fallback store and keeps the bytes when no entity opens them.
Imports ZENLELIX.ZenvoTia
Imports ZenleLixExternalEntity

''' <summary>
''' Represent one Entities.
''' </summary>
''' <remarks>
''' A Version of this class will be exposed at Entity Manager API.
''' </remarks>
Public Class cEntityWrapper
    Inherits cModelBase
    Implements IFileIO
    Implements iEntityBase

#Region "Class Private Variables"
    ''' <summary>
    ''' Taken from cFactoryManagement.GlobalFactory by the entity-creating constructors and shared
    ''' by reference with clones; FactoryName and FactoryVersion read it only while the wrapper is
    ''' active.
    ''' </summary>
    Dim myFactory As iEntityFactory
    ''' <summary>
    ''' Holds bytes read by ReadSelf that no entity has opened, or the bytes from the last Save in
    ''' WriteSelf; cleared after a successful Open or when the stream reports no saved data.
    ''' </summary>
    Dim ByteData As Byte()
    ''' <summary>
    ''' The data version read together with ByteData, kept so retained bytes can be written back.
    ''' </summary>
    Dim myDataVersion As Integer

    'Private Variables to be Used by Wrapper if Factory does not exist or is not selected
    Private Class cDummyEntity

        'iEntityBase
        Friend Property Name As String
        Friend Property MyGUID As String
        Friend Property EntityType As eEntityType
        Friend Property Version As Integer
        Friend Property SourceGUID As String
        Friend Property ReferencedItems As List(Of cReferencedItem)

        'Wrapper
        Friend Property FactoryName As String
        Friend Property FactoryVersion As String

        Sub New()
            ' Starting with an empty list keeps the fallback ReferencedItems getter and WriteSelf
            ' from meeting Nothing on a new wrapper.
            ReferencedItems = New List(Of cReferencedItem)
        End Sub
    End Class
    ''' <summary>
    ''' Used by every shared property whenever isActive is False or myEntity is Nothing; ReadSelf
    ''' fills it before any Open, and WriteSelf refreshes its ReferencedItems.
    ''' </summary>
    Dim myDummyEntity As New cDummyEntity
#End Region

#Region "Class Properties"
    ''' <summary>
    ''' Underlying Entity
    ''' </summary>
    ''' <remarks>
    ''' Dimension as <code>iEntityBase</code>
    ''' </remarks>
    Public Property myEntity As iEntityBase

    ''' <summary>
    ''' Indicates that the Factory could produce the Entity
    ''' </summary>
    ''' <remarks>
    ''' Will be set to False on Creation Errors
    ''' </remarks>
    Public Property isActive As Boolean
#End Region

#Region "Constructors"
    ''' <remarks>
    ''' No Factory is known. The Entity is not created. 
    ''' Only the basic Wrapper Properties are set.
    ''' </remarks>
    Public Sub New()

    End Sub

    ''' <remarks>
    ''' No Factory is known, as we don't have a GUID. The Entity is not created.
    ''' Only the basic Wrapper Properties are set.
    ''' </remarks>
    Public Sub New(entityType As eEntityType)
        ' With no entity, the type is kept only in the fallback store, which is what the
        ' EntityType getter then returns.
        myDummyEntity.EntityType = entityType
    End Sub

    ''' <remarks>
    ''' A new Entity is created.
    ''' </remarks>
    Public Sub New(entityType As eEntityType, ModifyShow As Boolean)
        ' Stored in the fallback first so the wrapper still reports the requested type if no
        ' entity can be made and it stays inactive.
        myDummyEntity.EntityType = entityType

        'Check if we have a Manager
        If cFactoryManagement.GlobalFactory IsNot Nothing Then
            myFactory = cFactoryManagement.GlobalFactory

            If myFactory Is Nothing Then
                isActive = False
                Exit Sub
            End If

            'Create a new Entity
            myEntity = myFactory.GetNew(entityType)
            ' A factory that cannot produce this type leaves the wrapper inactive, and later
            ' property sets go to the fallback store.
            If (myEntity Is Nothing) Then
                isActive = False
                Exit Sub
            End If

            'Show the Properties Form
            If ModifyShow = True Then myEntity.ModifyShow(True)
            isActive = True
        End If
    End Sub

    ''' <remarks>
    ''' A new Entity is created using the provided Property Object.
    ''' </remarks>
    Public Sub New(entityType As eEntityType, myProperty As iEntityProperty, ModifyShow As Boolean)
        ' Same path as the two-argument constructor, except that GetNew also receives myProperty.
        myDummyEntity.EntityType = entityType

        'Check if we have a Manager
        If cFactoryManagement.GlobalFactory IsNot Nothing Then
            myFactory = cFactoryManagement.GlobalFactory

            If myFactory Is Nothing Then
                isActive = False
                Exit Sub
            End If

            'Create a new Entity
            myEntity = myFactory.GetNew(entityType, myProperty)
            If (myEntity Is Nothing) Then
                isActive = False
                Exit Sub
            End If

            'Show the Properties Form
            If ModifyShow = True Then myEntity.ModifyShow(True)

            isActive = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Simple interface to Entity Class Name.
    ''' </summary>
    Public ReadOnly Property ClassID As String Implements IFileIO.ClassID
        Get
            Return "cEntityWrapper"
        End Get
    End Property

#Region "Shared Properties"


    Public ReadOnly Property CanSkip As Boolean Implements IFileIO.CanSkip
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Name and MyGUID are forwarded to the entity both ways while it is active; otherwise they use
    ''' the fallback store, which is how ReadSelf fills them before any Open.
    ''' </summary>
    Public Property Name As String Implements iEntityBase.Name
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.Name
                End If
            End If

            Return myDummyEntity.Name
        End Get
        Set(value As String)
            If isActive Then
                If myEntity IsNot Nothing Then
                    myEntity.Name = value
                    Exit Property
                End If
            End If
            myDummyEntity.Name = value
        End Set
    End Property

    Public Property MyGUID As String Implements iEntityBase.MyGUID
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.MyGUID
                End If
            End If

            Return myDummyEntity.MyGUID
        End Get
        Set(value As String)
            If isActive Then
                If myEntity IsNot Nothing Then
                    myEntity.MyGUID = value
                    Exit Property
                End If
            End If
            myDummyEntity.MyGUID = value
        End Set
    End Property

    Public Property EntityType As eEntityType Implements iEntityBase.EntityType
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.EntityType
                End If
            End If

            Return myDummyEntity.EntityType
        End Get
        Set(value As eEntityType)
            ' While an active entity exists, setting is ignored: neither the entity nor the
            ' fallback changes, so the getter keeps returning the entity's own value.
            If isActive Then
                If myEntity IsNot Nothing Then
                    Exit Property
                End If
            End If
            myDummyEntity.EntityType = value
        End Set
    End Property

    Public Property Version As Integer Implements iEntityBase.Version
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.Version
                End If
            End If

            Return myDummyEntity.Version
        End Get
        Set(value As Integer)
            ' Ignored while an active entity exists, as for EntityType.
            If isActive Then
                If myEntity IsNot Nothing Then
                    Exit Property
                End If
            End If
            myDummyEntity.Version = value
        End Set
    End Property

    Public Property SourceGUID As String Implements iEntityBase.SourceGUID
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.SourceGUID
                End If
            End If

            Return myDummyEntity.SourceGUID
        End Get
        Set(value As String)
            ' Ignored while an active entity exists, as for EntityType.
            If isActive Then
                If myEntity IsNot Nothing Then
                    Exit Property
                End If
            End If
            myDummyEntity.SourceGUID = value
        End Set
    End Property

    Public Property ReferencedItems As List(Of iReferencedItem) Implements iEntityBase.ReferencedItems
        Get
            ' The fallback path returns a new list built from the stored items, so adding to or
            ' removing from the returned list does not change the stored list.
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.ReferencedItems
                End If
            End If

            Return myDummyEntity.ReferencedItems.Cast(Of iReferencedItem).ToList
        End Get
        Set(value As List(Of iReferencedItem))
            ' There is no Exit Property here: the value goes to the entity when active and is
            ' always copied into the fallback too; Cast throws if value is Nothing or holds an
            ' item that is not a cReferencedItem.
            If isActive Then
                If myEntity IsNot Nothing Then
                    myEntity.ReferencedItems = value
                End If
            End If
            myDummyEntity.ReferencedItems = value.Cast(Of cReferencedItem).ToList
        End Set
    End Property

    Public Property ReferencedItems(ByVal index As Integer) As iReferencedItem Implements iEntityBase.ReferencedItems
        Get
            If isActive Then
                If myEntity IsNot Nothing Then
                    Return myEntity.ReferencedItems(index)
                End If
            End If

            ' An index outside the fallback list makes List throw ArgumentOutOfRangeException.
            Return myDummyEntity.ReferencedItems(index)
        End Get
        Set(value As iReferencedItem)
            If isActive Then
                If myEntity IsNot Nothing Then
                    myEntity.ReferencedItems(index) = value
                    Exit Property
                End If
            End If
            ' Applied to the fallback list when there is no active entity, so the index must be
            ' valid in that list.
            myDummyEntity.ReferencedItems(index) = value
        End Set
    End Property

    '** Wrapper

    Public Property FactoryName As String
        Get
            ' Factory values depend on myFactory rather than myEntity; only an active wrapper with
            ' a factory reports myFactory.Name, otherwise the value read by ReadSelf or set here
            ' is returned.
            If isActive Then
                If myFactory IsNot Nothing Then
                    Return myFactory.Name
                End If
            End If

            Return myDummyEntity.FactoryName
        End Get
        Set(value As String)
            ' Ignored while the factory's value is in use, matching the getter.
            If isActive Then
                If myFactory IsNot Nothing Then
                    Exit Property
                End If
            End If

            myDummyEntity.FactoryName = value
        End Set
    End Property

    Public Property FactoryVersion As String
        Get
            ' Chosen the same way as FactoryName, from myFactory or the fallback store.
            If isActive Then
                If myFactory IsNot Nothing Then
                    Return myFactory.Version
                End If
            End If

            Return myDummyEntity.FactoryVersion
        End Get
        Set(value As String)
            If isActive Then
                If myFactory IsNot Nothing Then
                    Exit Property
                End If
            End If

            myDummyEntity.FactoryVersion = value
        End Set
    End Property

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Both the cModelBase and iEntityBase clone entry points go through CloneX, so they return the
    ''' same kind of copy.
    ''' </summary>
    Public Overrides Function Clone() As cModelBase
        Return CloneX()
    End Function

    Public Function CloneBase() As iEntityBase Implements iEntityBase.Clone
        Return CloneX()
    End Function

    ''' <summary>
    ''' The factory is shared by reference, while the bytes, the fallback values and the entity
    ''' (through its own Clone) are copied; isActive is copied too, so the clone routes properties
    ''' the same way.
    ''' </summary>
    Public Function CloneX() As cEntityWrapper
        CloneX = New cEntityWrapper

        With CloneX
            If myFactory IsNot Nothing Then
                .myFactory = myFactory
            End If

            If ByteData IsNot Nothing Then
                ' A new array holds the bytes so later changes to either wrapper's array contents
                ' do not reach the other; the data version travels with them.
                CloneX.ByteData = New Byte(ByteData.Length - 1) {}
                Array.Copy(ByteData, CloneX.ByteData, ByteData.Length)
                .myDataVersion = myDataVersion
            End If

            If myDummyEntity IsNot Nothing Then
                ' The clone gets its own copy of the fallback values, so values set on one
                ' wrapper are not seen by the other.
                .myDummyEntity = New cDummyEntity With {.Name = myDummyEntity.Name,
                    .MyGUID = myDummyEntity.MyGUID, .EntityType = myDummyEntity.EntityType,
                    .Version = myDummyEntity.Version, .SourceGUID = myDummyEntity.SourceGUID,
                    .FactoryName = myDummyEntity.FactoryName, .FactoryVersion = myDummyEntity.FactoryVersion,
                    .ReferencedItems = cReferencedItem.CloneiReferencedItemList(myDummyEntity.ReferencedItems.Cast(Of iReferencedItem).ToList)}
            End If

            If myEntity IsNot Nothing Then
                .myEntity = myEntity.Clone
            End If

            .isActive = isActive
        End With
    End Function

    ''' <summary>
    ''' Returns False, the Boolean default, when inactive or without an entity; ModifyShow, Open and
    ''' Save behave the same way, and Save then leaves its ByRef arguments unchanged.
    ''' </summary>
    Public Function UpdateReferencedItems() As Boolean Implements iEntityBase.UpdateReferencedItems
        If isActive Then
            If myEntity IsNot Nothing Then
                Return myEntity.UpdateReferencedItems
            End If
        End If
    End Function

    Public Function ModifyShow(enableChanges As Boolean) As Boolean Implements iEntityBase.ModifyShow
        If isActive Then
            If myEntity IsNot Nothing Then
                Return myEntity.ModifyShow(enableChanges)
            End If
        End If
    End Function

    Public Function Open(dataVersion As String, byteData() As Byte) As Boolean Implements iEntityBase.Open
        If isActive Then
            If myEntity IsNot Nothing Then
                Return myEntity.Open(dataVersion, byteData)
            End If
        End If
    End Function

    Public Function Save(ByRef dataVersion As String, ByRef byteData() As Byte) As Boolean Implements iEntityBase.Save
        If isActive Then
            If myEntity IsNot Nothing Then
                Return myEntity.Save(dataVersion, byteData)
            End If
        End If
    End Function

    Public Function Initialize() As Boolean Implements iEntityBase.Initialize
        ' Succeeds without doing anything; entity setup happens in the constructors or through
        ' Open in ReadSelf.
        Return True
    End Function
#End Region

#Region " IFileIO (Used for Serialization)"

    ''' <summary>
    ''' isActive is reset first so every property read below lands in the fallback store, even when
    ''' an entity already exists; the wrapper becomes active again only if that entity opens the
    ''' saved bytes.
    ''' </summary>
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        isActive = False
        If stream Is Nothing Then Throw New cException(cException.eType.NullParameter)

        Dim ClassVersion As Integer
        stream.Read("ClassVersion", ClassVersion)

        ' Streams with a ClassVersion above 1 are rejected; 0 and 1 are read the same way.
        If ClassVersion > 1 Then
            Throw New cException(cException.eType.Version)
        End If

        If ClassVersion <= 1 Then
            Dim _isSaved As Boolean = False
            Dim _ReferencedItems As New List(Of cReferencedItem)

            With stream
                'Shared Properties
                .Read("Name", Name)
                ' Passing a property ByRef makes VB call the getter, let Read change a temporary,
                ' then call the setter, which with isActive False writes the fallback store.
                .Read("MyGUID", MyGUID)

                Dim tmpET As Integer
                .Read("EntityType", tmpET)
                EntityType = tmpET
                .Read("Version", Version)
                .Read("SourceGUID", SourceGUID)
                ' Kept in the fallback list at once, and applied again after a successful Open.
                ' isActive is True by then, so the setter updates both the entity and the fallback list.
                .Read("ReferencedItems", _ReferencedItems)
                myDummyEntity.ReferencedItems = _ReferencedItems

                'Wrapper Properties
                .Read("FactoryName", FactoryName)
                .Read("FactoryVersion", FactoryVersion)

                ' IsSaved tells whether WriteSelf followed it with DataVersion and ByteData.
                .Read("IsSaved", _isSaved)
                If _isSaved = True Then
                    Dim _DataVersion As Integer
                    .Read("DataVersion", _DataVersion)
                    .Read("ByteData", ByteData)
                    ' The version is kept with the bytes so WriteSelf can write them back
                    ' unchanged if no entity opens them.
                    myDataVersion = _DataVersion

                    ' Example: with no entity, or Open returning False, ByteData and myDataVersion
                    ' stay set and isActive stays False, so a later WriteSelf takes the
                    ' retained-bytes branch and writes the same block again.
                    If Not (myEntity Is Nothing) Then
                        If myEntity.Open(_DataVersion, ByteData) = True Then
                            ' After a successful Open the entity holds the data, so the copy is
                            ' dropped and WriteSelf will ask the entity to Save instead.
                            ByteData = Nothing
                            isActive = True
                            ReferencedItems = _ReferencedItems.Cast(Of iReferencedItem).ToList
                        End If
                    End If
                Else
                    ' Nothing is retained, so WriteSelf writes IsSaved False unless the wrapper
                    ' has become active.
                    ByteData = Nothing
                End If
            End With
        Else
            Throw New cException(cException.eType.Version)
        End If
    End Sub

    ''' <summary>
    ''' Writes ClassVersion 1 and the fields in the order ReadSelf reads them; the getters pick
    ''' entity or fallback values, so an active wrapper writes its entity's values.
    ''' </summary>
    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.NullParameter)

        Dim ClassVersion As Integer = 1

        With stream
            .Write("ClassVersion", ClassVersion)

            'Shared Properties
            .Write("Name", Name)
            .Write("MyGUID", MyGUID)
            .Write("EntityType", CType(EntityType, Integer))
            .Write("Version", Version)
            .Write("SourceGUID", SourceGUID)
            ' Copies the current list, taken from the entity when active, into the fallback store
            ' before writing, so the fallback matches what was written.
            myDummyEntity.ReferencedItems = cReferencedItem.CloneiReferencedItemList(ReferencedItems)
            .Write("ReferencedItems", myDummyEntity.ReferencedItems)

            'Wrapper Properties
            .Write("FactoryName", FactoryName)
            .Write("FactoryVersion", FactoryVersion)

            If isActive Then
                Dim _DataVersion As Integer
                ' Save refills ByteData through ByRef, so after a successful write the field holds
                ' the bytes just written; if Save returns False, IsSaved False is written and no
                ' data block follows.
                If myEntity.Save(_DataVersion, ByteData) = True Then
                    .Write("IsSaved", True)
                    .Write("DataVersion", _DataVersion)
                    .Write("ByteData", ByteData)
                Else
                    .Write("IsSaved", False)
                End If

            ElseIf ByteData IsNot Nothing Then
                ' Without an active entity, bytes retained from reading are written back as read.
                .Write("IsSaved", True)
                .Write("DataVersion", myDataVersion)
                .Write("ByteData", ByteData)
            Else
                ' Without an active entity or retained bytes, no data block is written.
                .Write("IsSaved", False)
            End If
        End With
    End Sub
#End Region
End Class ' Class
