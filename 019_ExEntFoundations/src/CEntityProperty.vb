' Adds an entity-property layer over CEntityBase with no fields of its own, so every member either
' delegates to the base class or wraps its output. Save produces a CEntityProperty node whose
' MyBase child holds the base XML and whose MySelf child is empty. Open reads such a node back and
' hands the MyBase section to the base reader. Derived property classes such as
' CSuperObjectProperty call these members as their own base step.
Imports System.IO
Imports System.Xml.Serialization

Imports ZenlelixExternalEntity
Imports BriviNor.Core

Public Class CEntityProperty
	Inherits CEntityBase
	Implements iEntityProperty
    ''' <summary>
    ''' Val parses this into Version, and Save reports it as the data version.
    ''' </summary>
    Const classVersion As String = "1"

    Public Sub New()
        MyBase.New()
        Me.Version = Val(ClassVersion)
    End Sub
    Public Overrides Sub InitializeFrom(ByVal entity As CEntityBase)
        MyBase.InitializeFrom(entity)
    End Sub
    Public Overrides Function Clone() As iEntityBase
        Dim newClone As New CEntityProperty
        newClone.InitializeFrom(Me)
        Return newClone
    End Function
    Public Overrides Function Open(dataVersion As String, byteData() As Byte) As Boolean
        Dim memStream As New System.IO.MemoryStream(byteData)
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Input)
        ' Any dataVersion value is read the same way, and the result is True whether or not the
        ' stream opened.
        If xmlFile.IsFileOpen Then
            Me.Open(xmlFile)
        End If
        xmlFile.CloseFile()
        Return True
    End Function
    Public Overrides Function Open(inXML As cXMLStream) As Boolean
        ' Stops at the matching closing tag, so the reader of a derived class that called this one
        ' can resume after it.
        Do Until inXML.EOF
            inXML.ReadNextLine()
            Select Case inXML.TagText
                Case "MyBase"
                    MyBase.Open(inXML)
                 Case "/CEntityProperty"
                    Exit Do
            End Select
        Loop
        Return True
    End Function
    Public Overrides Function Save(ByRef dataVersion As String, ByRef  byteData() As Byte) As Boolean
        dataVersion = ClassVersion

        Dim memStream As New System.IO.MemoryStream
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Output)

        If xmlFile.IsFileOpen Then
            Me.Save(xmlFile, "")
            xmlFile.WriterFlush()
            byteData = memStream.ToArray
            ModLogger.Log(Me.GetType.ToString, memStream)
            xmlFile.CloseFile()
        End If
        Return True
    End Function

    Public Overrides Function Save(inXML As cXMLStream, inTab As String) As Boolean

        Dim tab1 As String = inXML.Tab & inTab
        Dim tab2 As String = inXML.Tab & tab1
        Dim tab3 As String = inXML.Tab & tab2

        inXML.WriteNodeStart("CEntityProperty", tab1)

        inXML.WriteNodeStart("MyBase", tab2)

        MyBase.Save(inXML, tab3)

        inXML.WriteNodeEnd("MyBase", tab2)

        inXML.WriteNodeStart("MySelf", tab2)

        ' Written empty so the layout matches the other classes here, which place their own fields
        ' inside MySelf.
        inXML.WriteNodeEnd("MySelf", tab2)

        inXML.WriteNodeEnd("CEntityProperty", tab1)

        Return True

    End Function

    Public Overrides Function UpdateReferencedItems() As Boolean
        Return MyBase.UpdateReferencedItems()
    End Function


End Class
