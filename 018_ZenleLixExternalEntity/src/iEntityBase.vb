''' <summary>
''' Common contract for external entities: identity, type, version, source, and referenced items as
''' a whole list or by index. Save writes a data version string and byte array, and Open reads the
''' same pair back.
''' </summary>
Public Interface iEntityBase

    Property Name() As String
    Property MyGUID() As String
    ReadOnly Property EntityType() As eEntityType
    ReadOnly Property Version() As Integer
    ReadOnly Property SourceGUID() As String
    Property ReferencedItems() As List(Of iReferencedItem)
    Property ReferencedItems(ByVal index As Integer) As iReferencedItem
    Function Initialize() As Boolean
    Function Clone() As iEntityBase
    Function UpdateReferencedItems() As Boolean
    Function ModifyShow(ByVal enableChanges As Boolean) As Boolean
    Function Open(ByVal dataVersion As String, ByVal byteData() As Byte) As Boolean
    Function Save(ByRef dataVersion As String, ByRef byteData() As Byte) As Boolean

End Interface
