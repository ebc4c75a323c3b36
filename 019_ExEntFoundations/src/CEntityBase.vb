#Region "File Description: CEntityBase class"
' File: CEntityBase.vb
'
' This file contains the class declaration for core functionality shared by all objects in ZenleLix's Exchange
' Entity library for in-process externals
'
' Original Version: 13.0.0 (9175)
'
' Change History:
' ---------------
'   o 9175
'       Note: the latest version is not reached until 9374, so this change history will only cover
'           changes since this top-level version.
'
#End Region ' File Description: CEntityBase class

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class CEntityBase : iEntityBase"

''' <summary>
''' Base for every entity in this library. It is written as a "CEntityBase" XML node, and each
''' derived class nests its parent's node inside its own "MyBase" node.
''' </summary>
Public Class CEntityBase
    Implements ZenleLixExternalEntity.iEntityBase

#Region "Private Constants for this Class"

    Private Const ClassVersion As String = "1"

#End Region ' Private Constants for this Class

#Region "Public Properties: iEntityBase"

    Public Property Name As String Implements ZenleLixExternalEntity.iEntityBase.Name

    Public Property MyGUID As String Implements ZenleLixExternalEntity.iEntityBase.MyGUID

    Public Property EntityType As ZenleLixExternalEntity.eEntityType Implements ZenleLixExternalEntity.iEntityBase.EntityType

    Public Property Version As Integer Implements ZenleLixExternalEntity.iEntityBase.Version

    Public ReadOnly Property SourceGUID As String Implements ZenleLixExternalEntity.iEntityBase.SourceGUID

    Public Property ReferencedItems As Generic.List(Of ZenleLixExternalEntity.iReferencedItem) Implements ZenleLixExternalEntity.iEntityBase.ReferencedItems

    Public Property ReferencedItems(index As Integer) As ZenleLixExternalEntity.iReferencedItem Implements ZenleLixExternalEntity.iEntityBase.ReferencedItems
        Get
            Return Me.ReferencedItems()(index)
        End Get
        Set(value As ZenleLixExternalEntity.iReferencedItem)
            Me.ReferencedItems()(index) = value
        End Set
    End Property

#End Region ' Public Properties: iEntityBase

#Region "Constructor(s)"

    Public Sub New()
        ' Every new instance gets a fresh GUID, so Clone and InitializeFrom never copy MyGUID; a
        ' clone always has its own identity.
        Me.MyGUID = System.Guid.NewGuid().ToString()
        ' SourceGUID is read-only and always holds the hosting program's GUID, so every entity
        ' made here reports the same source.
        Me._SourceGUID = BriviNor.Core.AppInfo.GUID
    End Sub

#End Region ' Constructor(s)

#Region "Public Methods: iEntityBase"

    ''' <summary>
    ''' Does nothing when entity is Nothing. The referenced-item list is copied into a new list that
    ''' holds the same item objects. If the source list is Nothing, this object's list is left as it
    ''' was.
    ''' </summary>
    Public Overridable Sub InitializeFrom(entity As CEntityBase)
        If entity IsNot Nothing Then
            Me.Name = entity.Name
            Me.EntityType = entity.EntityType
            Me.Version = entity.Version
            If entity.ReferencedItems IsNot Nothing Then
                Me.ReferencedItems = New System.Collections.Generic.List(Of ZenleLixExternalEntity.iReferencedItem)(entity.ReferencedItems)
            End If
        End If
    End Sub

    Public Overridable Function Clone() As ZenleLixExternalEntity.iEntityBase Implements ZenleLixExternalEntity.iEntityBase.Clone
        Dim retVal = New CEntityBase()
        retVal.InitializeFrom(Me)
        Return retVal
    End Function

    Public Overridable Function ModifyShow(enableChanges As Boolean) As Boolean Implements ZenleLixExternalEntity.iEntityBase.ModifyShow
        Return SharedEntityFactory.ModifyShow(Me, enableChanges)
    End Function

    ''' <summary>
    ''' opens a given entity and populates the object from the file.
    ''' </summary>
    ''' <param name="dataVersion">Specifies which version of the entity data to open.</param>
    ''' <param name="byteData">Contains byte data needed to properly open the entity.</param>
    ''' <returns>True on success, false on failure.</returns>
    Public Overridable Function Open(dataVersion As String, byteData() As Byte) As Boolean Implements ZenleLixExternalEntity.iEntityBase.Open
        'I have no file stream; the data was loaded into the byte array for us by the calling
        '   application.  We wrap that array in a memory stream...
        Dim dataStream = New System.IO.MemoryStream(byteData)
        'then set up an XMLStream to point at that memory stream.  To ensure
        '   that the source data is valid, we immediately close the file to
        '   re-flush the buffer in our new XMLStream...
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Input)
        ' CloseFile runs even when the stream did not open. True is returned either way, so a
        ' failed open leaves the object unchanged and still reports success.
        If iFile.IsFileOpen Then
            'then let's actually open that memory...
            Me.Open(iFile)
        End If
        iFile.CloseFile()
        Return True
    End Function

    Public Overridable Function Open(inXML As BriviNor.Core.cXMLStream) As Boolean
        ' Reads line by line until "/CEntityBase" or end of stream. Unknown tags are skipped, so
        ' fields may come in any order.
        While Not (inXML.EOF)
            'grab the next line...
            inXML.ReadNextLine()

            Select Case inXML.TagText
                Case "Name"
                    Me.Name = inXML.ValString
                Case "MyGUID"
                    Me.MyGUID = inXML.ValString
                Case "EntityType"
                    Dim tempVal As String = inXML.ValString
                    ' The parse starts from the current value, so an unrecognised EntityType
                    ' string leaves it unchanged.
                    Dim tempEnum As ZenleLixExternalEntity.eEntityType = Me.EntityType
                    System.Enum.TryParse(tempVal, tempEnum)
                    Me.EntityType = tempEnum
                Case "Version"
                    ' Version uses an implicit string-to-integer conversion. A non-numeric value
                    ' raises a cast exception here, unlike the TryParse fields.
                    Me.Version = inXML.ValString

                Case "/CEntityBase"
                    Exit While
            End Select

        End While

        Return True
    End Function

    ''' <summary>
    ''' saves current status of the object into a memory stream.
    ''' </summary>
    ''' <param name="dataVersion">Indicates which version of the data format was used for saving.</param>
    ''' <param name="byteData">Byte array allotted by the caller; saves the object data to be saved.</param>
    ''' <returns>True on success, false on failure.</returns>
    Public Overridable Function Save(ByRef dataVersion As String, ByRef byteData() As Byte) As Boolean Implements ZenleLixExternalEntity.iEntityBase.Save
        dataVersion = ClassVersion
        'I have no file stream; we will save the data to memory and return that array
        '   to the calling application for proper disposition via this byte array...
        Dim dataStream = New System.IO.MemoryStream()
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Output)
        If iFile.IsFileOpen Then
            Me.Save(iFile, "")
            ' Flushing must come before ToArray. Otherwise text still buffered in the writer is
            ' missing from byteData.
            iFile.WriterFlush()    'added to make sure buffer actually gets FLUSHED into the memory stream!
            ' byteData is assigned only when the stream opened. Otherwise the caller's array is
            ' untouched, yet True is still returned.
            byteData = dataStream.ToArray
            iFile.CloseFile()
        End If
        Return True
    End Function

    Public Overridable Function Save(inXML As BriviNor.Core.cXMLStream, inTab As String) As Boolean
        ' firstTab is one indent level deeper than inTab and newTab is two; child values sit one
        ' level inside their node.
        Dim firstTab As String = inXML.Tab & inTab
        Dim newTab As String = inXML.Tab & firstTab

        inXML.WriteNodeStart("CEntityBase", firstTab)

        inXML.WriteValueLine("Name", Me.Name, newTab)
        inXML.WriteValueLine("MyGUID", Me.MyGUID, newTab)
        inXML.WriteValueLine("EntityType", Me.EntityType.ToString(), newTab)
        inXML.WriteValueLine("Version", Me.Version.ToString(), newTab)

        inXML.WriteNodeEnd("CEntityBase", firstTab)

        Return True
    End Function

    Public Overridable Function Initialize() As Boolean Implements ZenleLixExternalEntity.iEntityBase.Initialize
        Return True
    End Function

    Public Overridable Function UpdateReferencedItems() As Boolean Implements ZenleLixExternalEntity.iEntityBase.UpdateReferencedItems
        'as this is the lowest level class, it doesn't have any so we basically just return True...
        Return True
    End Function

#End Region ' Public Methods: iEntityBase

End Class

#End Region ' Class CEntityBase : iEntityBase
