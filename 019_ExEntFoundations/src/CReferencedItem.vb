#Region "File Description: CReferencedItem class"
' CReferencedItem.vb
'
' This file contains the class declaration for a specific implementation of a referenced item.
' It was primarily used prior to implementing the Entity Factory GetNew() function and should
'   not be needed if it has been implemented correctly and thoroughly.
'
#End Region ' File Description: CReferencedItem class

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class CReferencedItem : iReferencedItem"

''' <summary>
''' Holds the iReferencedItem values and has no save or open logic of its own. After New, the
''' strings are Nothing and both flags are False.
''' </summary>
Public Class CReferencedItem
    Implements ZenleLixExternalEntity.iReferencedItem

#Region "Private Constants for this Class"

    Private Const ClassVersion As String = "1"

#End Region ' Private Constants for this Class

#Region "Public Properties: iReferencedItem"

    Public Property ReferencedItemType As ZenleLixExternalEntity.eReferencedItemType Implements ZenleLixExternalEntity.iReferencedItem.ReferencedItemType

    Public Property MyGUID As String Implements ZenleLixExternalEntity.iReferencedItem.MyGUID

    Public Property Name As String Implements ZenleLixExternalEntity.iReferencedItem.Name

    Public Property IsMine As Boolean Implements ZenleLixExternalEntity.iReferencedItem.IsMine

    Public Property ItemChanged As Boolean Implements ZenleLixExternalEntity.iReferencedItem.ItemChanged

#End Region ' Public Properties: iReferencedItem

#Region "Constructor(s)"

    Public Sub New()

    End Sub

#End Region ' Constructor(s)

    Public Function Initialize() As Boolean Implements ZenleLixExternalEntity.iReferencedItem.Initialize
        Return True
    End Function

End Class

#End Region ' Class CReferencedItem : iReferencedItem
