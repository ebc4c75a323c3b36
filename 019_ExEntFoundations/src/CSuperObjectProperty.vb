' Adds a layer between CEntityProperty and CFoundationProperty with no fields of its own, so
' cloning, saving and reading only wrap or forward to the base class. Save writes a
' CSuperObjectProperty node with the base XML under MyBase and an empty MySelf. Open reads that
' node back and stops at its closing tag, so the CFoundationProperty reader can carry on.
Imports BriviNor.Core
Imports ZenleLixExternalEntity
Public Class CSuperObjectProperty
	Inherits CEntityProperty
	Implements iSuperObjectProperty
	''' <summary>
	''' Val turns this into Version in the constructor, and Save returns it as the data version.
	''' </summary>
	Private Const ClassVersion As String = "1"
#Region " iBase "
    Public Sub New()
		MyBase.New
		Me.Version = Val(ClassVersion)
	End Sub
    Public Overrides Sub InitializeFrom(ByVal entity As CEntityBase)
		MyBase.InitializeFrom(entity)
    End Sub
Public Overrides Function Clone() As ZenleLixExternalEntity.iEntityBase
	' This always creates a CSuperObjectProperty, so derived classes override Clone to create
	' their own type.
	Dim newClone As New CSuperObjectProperty
        newClone.InitializeFrom(Me)
        Return newClone
    End Function
    Public Overrides Function Open(ByVal dataVersion As String, ByVal byteData() As Byte) As Boolean
		Dim memStream As New System.IO.MemoryStream(byteData)
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Input)
        If xmlFile.IsFileOpen Then
            Me.Open(xmlFile)
        End If
        xmlFile.CloseFile()
        Return True
    End Function
	Public Overrides Function Open(ByVal inXML As BriviNor.Core.cXMLStream) As Boolean
		Do Until inXML.EOF
			inXML.ReadNextLine()
			Select Case (inXML.TagText)
				Case ("MyBase")
					' The base reader takes over until the end of the CEntityProperty section, and
					' then this loop continues.
					MyBase.Open(inXML)
            Case ("/CSuperObjectProperty")
                Exit Do
        End Select
        Loop
		Return True
    End Function
    Public Overrides Function Save(ByRef dataVersion As String, ByRef  byteData() As Byte) As Boolean
		dataVersion = ClassVersion
        Dim memStream As New System.IO.MemoryStream
        Dim xmlFile As New cXMLStream(memStream, OpenMode.Output)
        ' byteData stays unchanged if the stream fails to open, though True is still returned.
        If xmlFile.IsFileOpen Then
            Me.Save(xmlFile, "")
            xmlFile.WriterFlush()
            byteData = memStream.ToArray
            ModLogger.Log(Me.GetType.ToString, memStream)
            xmlFile.CloseFile()
        End If
        Return True
    End Function
	Public Overrides Function Save(ByVal inXML As BriviNor.Core.cXMLStream, ByVal inTab As String) As Boolean
		Dim tab1 As String = inXML.Tab & inTab
        Dim tab2 As String = inXML.Tab & tab1
        Dim tab3 As String = inXML.Tab & tab2
        inXML.WriteNodeStart("CSuperObjectProperty", tab1)
        inXML.WriteNodeStart("MyBase", tab2)
        MyBase.Save(inXML, tab3)
        inXML.WriteNodeEnd("MyBase", tab2)
        inXML.WriteNodeStart("MySelf", tab2)
        inXML.WriteNodeEnd("MySelf", tab2)
        inXML.WriteNodeEnd("CSuperObjectProperty", tab1)
        Return True
    End Function
    Public Overrides function UpdateReferencedItems() As Boolean
        Return MyBase.UpdateReferencedItems()
    End function
#End Region 'iBase
End Class
