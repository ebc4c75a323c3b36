' Holds a foundation property that adds a BridgeFoundationProperty template to the fields
' inherited from CFoundationProperty, and carries that state through cloning, XML persistence and
' reference tracking. Clone builds a fresh instance and fills it through InitializeFrom, which
' copies the base chain first and then clones the template. The byte-array Save wraps the XML from
' Save(cXMLStream) in a byte array tagged with version "1". Open reverses this by handing the
' stream to the tag-driven reader, which passes the MyBase section to the base reader.
' UpdateReferencedItems turns the template's material GUIDs into ReferencedItems entries before
' the base adds its own.
Imports BriviNor.Core
Imports System.IO
Imports ZenlelixExternalEntity

Public Class CBridgeFoundationProperty
	Inherits CFoundationProperty
	Implements iBridgeFoundationProperty
    ''' <summary>
    ''' Val parses this in the constructor to set Version, and Save writes it out as the data
    ''' version.
    ''' </summary>
    Const classVersion As String = "1"

    ''' <summary>
    ''' Stays Nothing until Open finds a TemplateProperty tag or InitializeFrom copies one; while it
    ''' is Nothing, Save writes no template section and UpdateReferencedItems adds no items.
    ''' </summary>
    Public TemplateProperty As BriviNor.Core.BridgeFoundationProperty

    Public Sub New()
        MyBase.New()
        Me.Version = Val(ClassVersion)
        ' Created empty here so UpdateReferencedItems can append to it without a null check.
        ReferencedItems = New List(Of iReferencedItem)
    End Sub
    Public Overrides Sub InitializeFrom(ByVal entity As CEntityBase)
        MyBase.InitializeFrom(entity)

        ' TryCast yields Nothing for any source that is not a CBridgeFoundationProperty, and then
        ' only the inherited fields are copied.
        Dim mySource As CBridgeFoundationProperty = TryCast(entity, CBridgeFoundationProperty)
        If mySource IsNot Nothing Then
            If mySource.TemplateProperty IsNot Nothing Then
                ' Cloned rather than shared, so edits to the copy's template do not reach the
                ' source; when the source has no template, this instance keeps the template it
                ' already held.
                Me.TemplateProperty = mySource.TemplateProperty.Clone
            End If

        End If
    End Sub
    Public Overrides Function Clone() As iEntityBase
        Dim newClone As New CBridgeFoundationProperty
        newClone.InitializeFrom(Me)
        Return newClone
    End Function
    Public Overrides Function Open(dataVersion As String, byteData() As Byte) As Boolean
        Dim memStream As New System.IO.MemoryStream(byteData)
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Input)
        ' Version "1" and every other version string follow the same steps, and True is returned
        ' even when the stream did not open.
        If dataVersion = "1" Then
            If xmlFile.IsFileOpen Then
                Me.Open(xmlFile)
            End If
            xmlFile.CloseFile()
            Return True
        End If
        If xmlFile.IsFileOpen Then
            Me.Open(xmlFile)
        End If
        xmlFile.CloseFile()
        Return True
    End Function
    Public Overrides Function Open(inXML As cXMLStream) As Boolean
        ' Reads line by line until the stream ends or the closing tag is met; tags not listed
        ' here, such as MySelf and the section end tags, are passed over.
        Do Until inXML.EOF
            inXML.ReadNextLine()
            Select Case inXML.TagText
                Case "MyBase"
                    ' The base reader consumes the MyBase section up to its own closing tag, so
                    ' this loop resumes after the inherited fields.
                    MyBase.Open(inXML)

                Case "TemplateProperty"
                    ' A fresh template replaces any existing one and then reads its own fields
                    ' from the same stream.
                    Me.TemplateProperty = New BriviNor.Core.BridgeFoundationProperty
                    Me.TemplateProperty.Open(inXML)

                Case "/CBridgeFoundationProperty"
                    Exit Do

            End Select
        Loop
        Return True
    End Function

    Public Overrides Function Save(ByRef dataVersion As String, ByRef  byteData() As Byte) As Boolean

        dataVersion = ClassVersion

        Dim memStream As New System.IO.MemoryStream
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Output)

        ' byteData is assigned only when the output stream opened; otherwise the caller's array is
        ' left as it was.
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


        ' Each level adds one inXML.Tab in front of the caller's prefix: with inTab empty, tab1
        ' holds one Tab, tab2 two and tab3 three, and the base receives tab3, so its outer node
        ' sits one level deeper still.
        Dim tab1 As String = inXML.Tab & inTab
        Dim tab2 As String = inXML.Tab & tab1
        Dim tab3 As String = inXML.Tab & tab2

        inXML.WriteNodeStart("CBridgeFoundationProperty", tab1)

        inXML.WriteNodeStart("MyBase", tab2)
        MyBase.Save(inXML, tab3)
        inXML.WriteNodeEnd("MyBase", tab2)

        inXML.WriteNodeStart("MySelf", tab2)

        If TemplateProperty IsNot Nothing Then
            inXML.WriteNodeStart("TemplateProperty", tab3)

            ' The template is handed tab3, the same prefix as its wrapper node, and applies its
            ' own indentation from there.
            TemplateProperty.Save(inXML, tab3)
            inXML.WriteNodeEnd("TemplateProperty", tab3)
        End If

        inXML.WriteNodeEnd("MySelf", tab2)
        inXML.WriteNodeEnd("CBridgeFoundationProperty", tab1)

        Return True

    End Function

    Public Overrides Function UpdateReferencedItems() As Boolean

        Dim newItem As iReferencedItem

        If TemplateProperty Is Nothing Then
            Return MyBase.UpdateReferencedItems()
        End If

        ' Isolated and combined footings, pile caps and batter piles use a footing material; pile
        ' caps, batter piles, pile piers and shafts a pile material. So a pile cap or batter pile
        ' can add two items, and the default template none.
        If TemplateProperty.TemplateType = Templates.IsolatedFooting Or TemplateProperty.TemplateType = Templates.CombinedFooting _
            Or TemplateProperty.TemplateType = Templates.PileCap Or TemplateProperty.TemplateType = Templates.PileBatter Then
            ' Both Nothing and an empty GUID are skipped, so no entry is recorded without a
            ' target.
            If TemplateProperty.FootingMaterialGUID IsNot Nothing Then
                If TemplateProperty.FootingMaterialGUID <> "" Then
                    newItem = New CReferencedItem

                    newItem.ReferencedItemType = eReferencedItemType.MaterialItem
                    newItem.MyGUID = TemplateProperty.FootingMaterialGUID
                    ' The footing and pile entries are built the same way and differ only in the
                    ' GUID they carry.
                    newItem.IsMine = False
                    newItem.ItemChanged = False

                    ReferencedItems.Add(newItem)
                End If
            End If
        End If

        ' This check runs independently of the first block, so a pile cap or batter pile passes
        ' both; a shaft whose footing GUID is set but whose pile GUID is empty adds nothing,
        ' because shafts read only the pile GUID.
        If TemplateProperty.TemplateType = Templates.PileCap Or TemplateProperty.TemplateType = Templates.PileBatter _
            Or TemplateProperty.TemplateType = Templates.PilePier Or TemplateProperty.TemplateType = Templates.Shaft Then
            If TemplateProperty.PileMaterialGUID IsNot Nothing Then
                If TemplateProperty.PileMaterialGUID <> "" Then
                    newItem = New CReferencedItem

                    newItem.ReferencedItemType = eReferencedItemType.MaterialItem
                    newItem.MyGUID = TemplateProperty.PileMaterialGUID
                    newItem.IsMine = False
                    newItem.ItemChanged = False

                    ReferencedItems.Add(newItem)
                End If
            End If
        End If

        ' The base update runs after the material entries are appended, whatever the template
        ' type.
        Return MyBase.UpdateReferencedItems()
    End Function

End Class
