''' <summary>
''' A model item that an entity references, typed by eReferencedItemType, with ownership and change
''' flags.
''' </summary>
Public Interface iReferencedItem
    Property ReferencedItemType() As eReferencedItemType
    Property MyGUID() As String
    Property Name() As String
    Property IsMine() As Boolean
    Property ItemChanged() As Boolean
    Function Initialize() As Boolean
End Interface
