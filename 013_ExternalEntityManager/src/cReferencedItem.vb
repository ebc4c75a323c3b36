' Holds one referenced-item record: its kind, name, GUID and two flags. It persists that record
' through the stream model inherited from cModelBase. WriteSelf stores a class version followed by
' each field under a fixed key, and ReadSelf reads the same keys back, refusing versions above 1.
' Clone and the shared helpers copy the five properties into new instances, which turns any
' iReferencedItem implementation into this concrete class.
Imports System.IO
Imports System.Environment
Imports ZENLELIX.ZenvoTia
Imports BelvoTec
Imports ZenleLixExternalEntity

Public Class cReferencedItem
    Inherits cModelBase
    Implements IFileIO
    Implements iReferencedItem
#Region "Public Variables"
    Public Property ReferencedItemType As eReferencedItemType Implements iReferencedItem.ReferencedItemType
    Public Property MyGUID As String Implements iReferencedItem.MyGUID
    Public Property Name As String Implements iReferencedItem.Name
    Public Property IsMine As Boolean Implements iReferencedItem.IsMine
    Public Property ItemChanged As Boolean Implements iReferencedItem.ItemChanged
#End Region
#Region "Constructor/Destructor"
#End Region
#Region "Public Properties"
    ''' <summary>
    ''' Fixed identifier reported through IFileIO, equal to the class name.
    ''' </summary>
    ReadOnly Property ClassID As String Implements IFileIO.ClassID
        Get
            Return "cReferencedItem"
        End Get
    End Property
    ReadOnly Property CanSkip() As Boolean Implements IFileIO.CanSkip
        Get
            Return False
        End Get
    End Property
#End Region
#Region "IFileIO Public Methods"
    Protected Overrides Sub ReadSelf(ByVal stream As IStreamRead)
        ' An Integer cannot hold Nothing, so ClassVersion starts at 0. If the stream leaves it
        ' unchanged, it counts as version 0 and is accepted.
        Dim ClassVersion As Integer = Nothing
        If stream Is Nothing Then Throw New cException(cException.eType.ParameterError)
        stream.Read("ClassVersion", ClassVersion)
        ' A file written with a higher class version, for example 2, is rejected with
        ' IncorrectFileVersion.
        If ClassVersion > 1 Then
            Throw New cException(cException.eType.IncorrectFileVersion)
        End If
        If ClassVersion <= 1 Then
            Dim EnumAsInt As Integer = 0
            ' The enum was written as its integer value, so it is read into an Integer and
            ' converted back. A stored 0 becomes the member whose value is 0.
            stream.Read("ReferencedItemType", EnumAsInt)
            With stream
                ReferencedItemType = CType(EnumAsInt, eReferencedItemType)
                .Read("Name", Name)
                .Read("MyGUID", MyGUID)
                .Read("IsMine", IsMine)
                .Read("ItemChanged", ItemChanged)
            End With
        Else
            Throw New cException(cException.eType.IncorrectFileVersion)
        End If
    End Sub

    Protected Overrides Sub WriteSelf(ByVal stream As IStreamWrite)
        If stream Is Nothing Then Throw New cException(cException.eType.ParameterError)
        ' ReadSelf accepts only this version or lower. A new field would need a higher number here
        ' and a matching branch there.
        stream.Write("ClassVersion", 1)
        With stream
            .Write("ReferencedItemType", CInt(ReferencedItemType))
            .Write("Name", Name)
            .Write("MyGUID", MyGUID)
            .Write("IsMine", IsMine)
            .Write("ItemChanged", ItemChanged)
        End With
    End Sub
#End Region
#Region "Public Methods"
    Public Overrides Function Clone() As cModelBase
        ' Each of the five properties is copied into a fresh instance, so reassigning a property
        ' on the clone leaves this object unchanged.
        Return New cReferencedItem() With {.ReferencedItemType = ReferencedItemType, .MyGUID = MyGUID, .Name = Name, .IsMine = IsMine, .ItemChanged = ItemChanged}
    End Function
    Public Shared Function CloneFromInterface(inItem As iReferencedItem) As cReferencedItem
        Return New cReferencedItem() With {.ReferencedItemType = inItem.ReferencedItemType, .MyGUID = inItem.MyGUID, .Name = inItem.Name, .IsMine = inItem.IsMine, .ItemChanged = inItem.ItemChanged}
    End Function
    ''' <summary>
    ''' Returns a new list of concrete copies in the input order. An empty input gives an empty
    ''' list.
    ''' </summary>
    Public Shared Function CloneiReferencedItemList(inList As List(Of iReferencedItem)) As List(Of cReferencedItem)
        Dim outList As New List(Of cReferencedItem)
        For Each item As iReferencedItem In inList
            outList.Add(cReferencedItem.CloneFromInterface(item))
        Next
        Return outList
    End Function

    ''' <summary>
    ''' Always returns True and changes no state.
    ''' </summary>
    Function Initialize() As Boolean Implements iReferencedItem.Initialize
        Return True
    End Function
#End Region
End Class
