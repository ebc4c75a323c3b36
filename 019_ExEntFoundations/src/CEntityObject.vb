#Region "File Description: CEntityObject class"
' File: CEntityObject.vb
'
' This file contains the class declaration for core functionality shared by all analytical and finite element
' model components in the Exchange Entity library.
'
' Original Version: 13.0.0 (9175)
'
' Change History:
' ---------------
'   o 9175
'       Note: the latest version is not reached until 9374, so this change history will only cover
'           changes since this top-level version.
'
#End Region

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class CEntityObject : CEntityBase"

''' <summary>
''' Adds MyProperty to the base entity. Written as a "CEntityObject" node holding a "MyBase" block
''' for the parent and a "MySelf" block for its own data.
''' </summary>
Public Class CEntityObject
    Inherits ExEnt_Foundations.CEntityBase
    Implements ZenleLixExternalEntity.iEntityObject

#Region "Private Constants for this Class"

    Private Const ClassVersion As String = "1"

#End Region ' Private Constants for this Class

#Region "Public Properties: iEntityObject"

    Public Property MyProperty As ZenleLixExternalEntity.iEntityProperty Implements ZenleLixExternalEntity.iEntityObject.MyProperty

#End Region ' Public Properties: iEntityObject

#Region "Constructor(s)"

    Public Sub New()
        ' Val("1") gives 1. Derived constructors run after this one and overwrite Version with
        ' their own class version.
        Me.Version = Val(ClassVersion)
    End Sub

#End Region ' Constructor(s)

#Region "Public Methods: iEntityObject"

    Public Overrides Sub InitializeFrom(entity As CEntityBase)
        MyBase.InitializeFrom(entity)

        ' The base fields are copied for any source; MyProperty only when the source is a
        ' CEntityObject.
        Dim tempENtity = TryCast(entity, CEntityObject)

        If tempENtity IsNot Nothing Then
            ' The clone gets the same MyProperty reference, so changes made through either object
            ' are seen by both.
            Me.MyProperty = tempENtity.MyProperty
        End If
    End Sub

    Public Overrides Function Clone() As ZenleLixExternalEntity.iEntityBase
        Dim retVal = New CEntityObject()
        retVal.InitializeFrom(Me)
        Return retVal
    End Function

    Public Overrides Function Open(dataVersion As String, byteData() As Byte) As Boolean
        'I have no file stream; the data was loaded into the byte array for us by the calling
        '   application.  We wrap that array in a memory stream...
        Dim dataStream = New System.IO.MemoryStream(byteData)
        'then set up an XMLStream to point at that memory stream.  To ensure
        '   that the source data is valid, we immediately close the file to
        '   re-flush the buffer in our new XMLStream...
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Input)
        If iFile.IsFileOpen Then
            'then let's actually open that memory...
            Me.Open(iFile)
        End If
        iFile.CloseFile()
        Return True
    End Function

    Public Overrides Function Open(inXML As BriviNor.Core.cXMLStream) As Boolean
        While Not (inXML.EOF())
            'grab the next line...
            inXML.ReadNextLine()

            Select Case inXML.TagText
                Case "MyBase"
                    ' The base reader consumes lines up to "/CEntityBase", then this loop carries
                    ' on from there.
                    MyBase.Open(inXML)

                Case "DataClass"
                    Dim className As String = inXML.ValString
                    'since CEntityObject doesn't have data, we won't have any DataClass lines to read at this level...
                Case "/CEntityObject"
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
    Public Overrides Function Save(ByRef dataVersion As String, ByRef byteData() As Byte) As Boolean
        dataVersion = ClassVersion
        'I have no file stream; we will save the data to memory and return that array
        '   to the calling application for proper disposition via this byte array...
        Dim dataStream = New System.IO.MemoryStream()
        Dim iFile As BriviNor.Core.cXMLStream = New BriviNor.Core.cXMLStream(dataStream, OpenMode.Output)
        If iFile.IsFileOpen Then
            Me.Save(iFile, "")
            iFile.WriterFlush()             'added to make sure buffer actually gets FLUSHED into the memory stream!
            byteData = dataStream.ToArray
            ' Logs the saved stream under the runtime type name, so derived classes are logged
            ' under their own names.
            ModLogger.Log(Me.GetType().ToString(), dataStream)
            iFile.CloseFile()
        End If
        Return True
    End Function

    Public Overrides Function Save(inXML As BriviNor.Core.cXMLStream, inTab As String) As Boolean
        Dim firstTab As String = inXML.Tab & inTab
        Dim newTab As String = inXML.Tab & firstTab
        ' relativeTab is three indent levels deep; nested parent content and MySelf values are
        ' written at this depth.
        Dim relativeTab As String = inXML.Tab & newTab

        inXML.WriteNodeStart("CEntityObject", firstTab)

        'save the inherited class
        inXML.WriteNodeStart("MyBase", newTab)
        MyBase.Save(inXML, relativeTab)
        inXML.WriteNodeEnd("MyBase", newTab)

        inXML.WriteNodeStart("MySelf", newTab)
        ' The DataClass line is written only when MyProperty is set.
        If Me.MyProperty IsNot Nothing Then
            inXML.WriteValueLine("DataClass", Me.MyProperty.GetType().ToString(), relativeTab)
        End If
        'since CEntityObject doesn't have data, the shared data is the data in MyBase., This is normally where individual class data
        '   properties will be saved...
        inXML.WriteNodeEnd("MySelf", newTab)

        inXML.WriteNodeEnd("CEntityObject", firstTab)

        Return True
    End Function

    ''' <summary>
    ''' Each override must return the base result so every level of the chain runs.
    ''' </summary>
    Public Overrides Function UpdateReferencedItems() As Boolean
        'DO NOT FORGET TO CALL BASE CLASS HERE OR THE DERIVED CLASS VERSION WILL BREAK IF USED!

        Return MyBase.UpdateReferencedItems()

    End Function

#End Region ' Public Methods: iEntityObject

End Class

#End Region ' Class CEntityObject : CEntityBase
