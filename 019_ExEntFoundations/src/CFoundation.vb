#Region "File Description: CFoundation class"
' File CFoundation.vb
'
' This file contains the class declaration for core class to define a generic foundation.
' It inherits the definition for a generic structure from its parent class, which inherits generic properties
'   of general structures in between bridges.  Thus this class indirectly also implements and
'   inherits all the required attributes and methods from iFoundation and iSuperStructure.
'
#End Region ' File Description: CFoundation class

#Region "Option Statements"

Option Explicit On

#End Region ' Option Statements

#Region "Class CFoundation : iFoundation, CSuperObject"

''' <summary>
''' Adds no data of its own. It is the layer between CSuperObject and CBridgeFoundation, and its own
''' MySelf block is always empty.
''' </summary>
Public Class CFoundation
    Inherits CSuperObject
    Implements ZenleLixExternalEntity.iFoundation

#Region "Private Constants for this Class"

    Private Const ClassVersion As String = "1"

#End Region ' Private Constants for this Class

#Region "Constructor(s)"

    Public Sub New()
        ' Sets Version to 1. A CBridgeFoundation constructor runs after this one and sets its own
        ' value.
        Me.Version = Val(ClassVersion)
    End Sub

#End Region ' Constructor(s)

#Region "Public Methods: iFoundation"

    Public Overrides Sub InitializeFrom(entity As CEntityBase)
        ' Nothing to copy at this level; the parent chain copies all the fields.
        MyBase.InitializeFrom(entity)
    End Sub

    Public Overrides Function Clone() As ZenleLixExternalEntity.iEntityBase
        Dim retVal = New CFoundation()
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
        While Not (inXML.EOF)
            'grab the next line...
            inXML.ReadNextLine()

            Select Case inXML.TagText
                Case "MyBase"
                    ' The parent reader consumes its whole node before reading returns here.
                    MyBase.Open(inXML)

                ' Stopping at this closing tag lets CBridgeFoundation go on to read its own MySelf
                ' values.
                Case "/CFoundation"
                    Exit While
            End Select
        End While

        Return True
    End Function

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
            ' The log entry uses the runtime type name, so a derived class is logged under its own
            ' name.
            ModLogger.Log(Me.GetType().ToString(), dataStream)
            iFile.CloseFile()
        End If
        Return True
    End Function

    Public Overrides Function Save(inXML As BriviNor.Core.cXMLStream, inTab As String) As Boolean
        Dim firstTab As String = inXML.Tab & inTab
        Dim newTab As String = inXML.Tab & firstTab
        Dim relativeTab As String = inXML.Tab & newTab

        inXML.WriteNodeStart("CFoundation", firstTab)

        'save the inherited class
        inXML.WriteNodeStart("MyBase", newTab)
        MyBase.Save(inXML, relativeTab)
        inXML.WriteNodeEnd("MyBase", newTab)

        ' An empty MySelf node is still written, so every level keeps the same MyBase and MySelf
        ' layout.
        inXML.WriteNodeStart("MySelf", newTab)
        'no shared data needed for the iFoundation properties...
        inXML.WriteNodeEnd("MySelf", newTab)

        inXML.WriteNodeEnd("CFoundation", firstTab)

        Return True
    End Function

    Public Overrides Function UpdateReferencedItems() As Boolean
        'DO NOT FORGET TO CALL BASE CLASS HERE OR THE DERIVED CLASS VERSION WILL BREAK IF USED!

        Return MyBase.UpdateReferencedItems()

    End Function

    ''' <summary>
    ''' Passes straight through; a foundation places nothing in the model at this level.
    ''' </summary>
    Public Overrides Function ApplyToSapModel() As Integer
        Return MyBase.ApplyToSapModel()
    End Function

#End Region ' iFoundation

End Class

#End Region ' Class CFoundation : iFoundation, CSuperObject
